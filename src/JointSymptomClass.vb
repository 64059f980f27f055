' Models two clinical findings, a joint symptom and a breast lump, as plain properties plus an
' enum side. Each class turns its values into a one-line display string through GetText, which
' Text also returns. Each class also turns its values into a single XML element string through
' GetXML. The shared LoadFromXML overloads rebuild an instance from an XmlElement, or from an
' XPathNodeIterator placed on such an element, and they read the same attribute names that GetXML
' writes. Enum values are stored as words through the read-only SideStr and JointSymptomTypeStr
' properties, so the words in those getters and the Case labels in the loaders must change
' together.
Imports HWSCommon.Enums
Imports System.Xml
Imports System.Xml.XPath


''' <summary>
''' Holds one joint finding. JointSymptomType decides which free-text properties GetText prints: ROM
''' prints the movement measurements and ActivePassive, History prints instability, locking, pain
''' and swelling, and Examination prints swelling, tenderness and deformity. GetXML and both
''' LoadFromXML overloads keep every property whatever the type.
''' </summary>
Public Class JointSymptom

    ''' <summary>
    ''' Gives the lower-case word written to the JointSymptomTypeStr attribute. The loaders
    ''' upper-case the attribute before matching, so the case difference still round-trips. Any
    ''' other enum value yields Nothing.
    ''' </summary>
    Public ReadOnly Property JointSymptomTypeStr() As String
        Get
            Select Case mJointSymptomType
                Case JointSymptomType.Examination
                    Return "examination"
                Case JointSymptomType.History
                    Return "history"
                Case JointSymptomType.ROM
                    Return "rom"
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Left and Right are upper case but Both is mixed case. Reloading still works because both
    ''' loaders upper-case before matching, but GetText prints the word as it is, e.g. "Both Knee:"
    ''' beside "LEFT Knee:". Any other side, including NotSet, yields "", which GetText treats as no
    ''' side.
    ''' </summary>
    Public ReadOnly Property SideStr() As String
        Get
            Select Case mSide
                Case Side.Left : Return "LEFT"
                Case Side.Right : Return "RIGHT"
                Case Side.Both : Return "Both"
                Case Else : Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The history and examination fields are free text; GetText skips any that are Nothing, empty
    ''' or only spaces. JointSwelling is printed under both History and Examination.
    ''' </summary>
    Private mJointPain As String
    Public Property JointPain() As String
        Get
            Return mJointPain
        End Get
        Set(ByVal Value As String)
            mJointPain = Value
        End Set
    End Property
    Private mJointLocking As String
    Public Property JointLocking() As String
        Get
            Return mJointLocking
        End Get
        Set(ByVal Value As String)
            mJointLocking = Value
        End Set
    End Property
    Private mJointInstability As String
    Public Property JointInstability() As String
        Get
            Return mJointInstability
        End Get
        Set(ByVal Value As String)
            mJointInstability = Value
        End Set
    End Property
    Private mJointSwelling As String
    Public Property JointSwelling() As String
        Get
            Return mJointSwelling
        End Get
        Set(ByVal Value As String)
            mJointSwelling = Value
        End Set
    End Property
    Private mJointDeformity As String
    Public Property JointDeformity() As String
        Get
            Return mJointDeformity
        End Get
        Set(ByVal Value As String)
            mJointDeformity = Value
        End Set
    End Property

    Private mJointTenderness As String
    Public Property JointTenderness() As String
        Get
            Return mJointTenderness
        End Get
        Set(ByVal Value As String)
            mJointTenderness = Value
        End Set
    End Property

    Private mJointName As String
    Public Property JointName() As String
        Get
            Return mJointName
        End Get
        Set(ByVal Value As String)
            mJointName = Value
        End Set
    End Property

    ''' <summary>
    ''' A new instance holds the enum's zero value here. Both loaders leave it unchanged when the
    ''' type attribute is missing or holds an unrecognised word.
    ''' </summary>
    Private mJointSymptomType As JointSymptomType
    Public Property JointSymptomType() As JointSymptomType
        Get
            Return mJointSymptomType
        End Get
        Set(ByVal Value As JointSymptomType)
            mJointSymptomType = Value
        End Set
    End Property

    Private mSide As Side
    Public Property Side() As Side
        Get
            Return mSide
        End Get
        Set(ByVal Value As Side)
            mSide = Value
        End Set
    End Property

    Private mActivePassive As String
    Public Property ActivePassive() As String
        Get
            Return mActivePassive
        End Get
        Set(ByVal Value As String)
            mActivePassive = Value
        End Set
    End Property

    ''' <summary>
    ''' Range-of-motion values are kept as strings, not numbers, and printed exactly as entered
    ''' after their label, so any units or notes pass through unchanged. Only GetText for the ROM
    ''' type shows them.
    ''' </summary>
    Private mExtRotation As String
    Public Property ExtRotation() As String
        Get
            Return mExtRotation
        End Get
        Set(ByVal Value As String)
            mExtRotation = Value
        End Set
    End Property

    Private mIntRotation As String
    Public Property IntRotation() As String
        Get
            Return mIntRotation
        End Get
        Set(ByVal Value As String)
            mIntRotation = Value
        End Set
    End Property

    Private mEversion As String
    Public Property Eversion() As String
        Get
            Return mEversion
        End Get
        Set(ByVal Value As String)
            mEversion = Value
        End Set
    End Property

    Private mInversion As String
    Public Property Inversion() As String
        Get
            Return mInversion
        End Get
        Set(ByVal Value As String)
            mInversion = Value
        End Set
    End Property

    Private mLeftRotation As String
    Public Property LeftRotation() As String
        Get
            Return mLeftRotation
        End Get
        Set(ByVal Value As String)
            mLeftRotation = Value
        End Set
    End Property

    Private mRightRotation As String
    Public Property RightRotation() As String
        Get
            Return mRightRotation
        End Get
        Set(ByVal Value As String)
            mRightRotation = Value
        End Set
    End Property

    Private mPronation As String
    Public Property Pronation() As String
        Get
            Return mPronation
        End Get
        Set(ByVal Value As String)
            mPronation = Value
        End Set
    End Property

    Private mSupination As String
    Public Property Supination() As String
        Get
            Return mSupination
        End Get
        Set(ByVal Value As String)
            mSupination = Value
        End Set
    End Property

    Private mAdduction As String
    Public Property Adduction() As String
        Get
            Return mAdduction
        End Get
        Set(ByVal Value As String)
            mAdduction = Value
        End Set
    End Property

    Private mAbduction As String
    Public Property Abduction() As String
        Get
            Return mAbduction
        End Get
        Set(ByVal Value As String)
            mAbduction = Value
        End Set
    End Property

    Private mLeftLateralFlexion As String
    Public Property LeftLateralFlexion() As String
        Get
            Return mLeftLateralFlexion
        End Get
        Set(ByVal Value As String)
            mLeftLateralFlexion = Value
        End Set
    End Property

    Private mRightLateralFlexion As String
    Public Property RightLateralFlexion() As String
        Get
            Return mRightLateralFlexion
        End Get
        Set(ByVal Value As String)
            mRightLateralFlexion = Value
        End Set
    End Property

    Private mExtension As String
    Public Property Extension() As String
        Get
            Return mExtension
        End Get
        Set(ByVal Value As String)
            mExtension = Value
        End Set
    End Property

    Private mFlexion As String
    Public Property Flexion() As String
        Get
            Return mFlexion
        End Get
        Set(ByVal Value As String)
            mFlexion = Value
        End Set
    End Property
    Public ReadOnly Property Text() As String
        Get
            Return GetText()
        End Get
    End Property
    ''' <summary>
    ''' Builds a prefix first (side, joint name, and for ROM the active/passive word plus " ROM
    ''' (deg)"), then a colon, then a comma-separated list of labelled non-blank values for the
    ''' current type. Example: JointName "Knee", Side Left, ROM, ActivePassive "Active", Extension
    ''' "0", Flexion "120" gives "LEFT Knee Active ROM (deg): Extension - 0, Flexion - 120". A type
    ''' that is none of the three gives only the prefix and colon.
    ''' </summary>
    Public Function GetText() As String
        Dim result As String = JointName
        ' The side goes before the joint name only when SideStr is non-blank, so NotSet adds no
        ' leading space.
        If Trim(SideStr) <> "" Then
            result = SideStr + " " + result
        End If

        ' ActivePassive is added only for ROM and only when non-blank. " ROM (deg)" is added to
        ' every ROM entry, even when no measurement follows.
        If Me.JointSymptomType = JointSymptomType.ROM Then
            If Trim(ActivePassive) <> "" Then
                result = result + " " + ActivePassive
            End If
            result += " ROM (deg)"
        End If

        result += ":"
        Dim str1 As String, str2 As String
        ' The ROM labels are appended in this fixed order, which differs from the order the
        ' properties are declared; reordering these calls changes the printed text.
        If Me.JointSymptomType = JointSymptomType.ROM Then

            result = addStr(Abduction, "Abduction", result)
            result = addStr(Adduction, "Adduction", result)
            result = addStr(Eversion, "Eversion", result)
            result = addStr(Extension, "Extension", result)
            result = addStr(ExtRotation, "Ext Rotation", result)
            result = addStr(Flexion, "Flexion", result)
            result = addStr(IntRotation, "Int Rotation", result)
            result = addStr(Inversion, "Inversion", result)
            result = addStr(LeftRotation, "Left Rotation", result)
            result = addStr(RightRotation, "Right Rotation", result)
            result = addStr(LeftLateralFlexion, "Left Lateral Flexion", result)
            result = addStr(RightLateralFlexion, "Right Lateral Flexion", result)
            result = addStr(Pronation, "Pronation", result)
            result = addStr(Supination, "Supination", result)
            ' Each addStr call ends its piece with a comma, so the last comma is trimmed here. If
            ' no value was added, the text ends at ":" and nothing is removed.
            result = result.TrimEnd(", ")

        ElseIf Me.JointSymptomType = JointSymptomType.History Then
            ' Instability is listed before Locking, Pain and Swelling. With no non-blank values,
            ' the result is just the prefix ending in ":".
            str1 = ""
            str1 = addStr(JointInstability, "Instability", str1)
            str1 = addStr(JointLocking, "Locking", str1)
            str1 = addStr(JointPain, "Pain", str1)
            str1 = addStr(JointSwelling, "Swelling", str1)
            str1 = str1.TrimEnd(", ")
            result += str1
        ElseIf Me.JointSymptomType = JointSymptomType.Examination Then
            str2 = ""
            ' Examination reads the same JointSwelling as History, so a swelling entered under one
            ' type also shows if the type is later changed.
            str2 = addStr(JointSwelling, "Swelling", str2)
            str2 = addStr(JointTenderness, "Tenderness", str2)
            str2 = addStr(JointDeformity, "Deformity", str2)
            str2 = str2.TrimEnd(", ")
            result += str2
        End If
        Return result
    End Function
    ''' <summary>
    ''' Appends " name - val," to str when val is non-blank, and otherwise returns str unchanged;
    ''' Visual Basic's Trim turns Nothing into "", so Nothing counts as blank. Example: ("120",
    ''' "Flexion", "X:") gives "X: Flexion - 120,". The trailing comma is left for the caller to
    ''' trim.
    ''' </summary>
    Private Function addStr( _
                ByVal val As String, _
                ByVal name As String, _
                ByVal str As String) As String
        If Trim(val) <> "" Then
            str = str & " " & name & " - " & val & ","
        End If
        Return str
    End Function


#Region "Attributes"

    ''' <summary>
    ''' Writes every property as an attribute of one empty joint_symptom element. The two enums go
    ''' out through their word properties, so enum numbers never appear in the XML. Each attribute
    ''' name must match the name read by both LoadFromXML overloads; the text of each attribute is
    ''' produced by ToXmlAttr.
    ''' </summary>
    Public Function GetXML() As String
        Dim result As String = "<joint_symptom "
        result += ToXmlAttr("Abduction", Abduction)
        result += ToXmlAttr("ActivePassive", ActivePassive)
        result += ToXmlAttr("Adduction", Adduction)
        result += ToXmlAttr("Eversion", Eversion)
        result += ToXmlAttr("Extension", Extension)
        result += ToXmlAttr("ExtRotation", ExtRotation)
        result += ToXmlAttr("Flexion", Flexion)
        result += ToXmlAttr("IntRotation", IntRotation)
        result += ToXmlAttr("Inversion", Inversion)
        result += ToXmlAttr("JointInstability", JointInstability)
        result += ToXmlAttr("JointLocking", JointLocking)
        result += ToXmlAttr("JointName", JointName)
        result += ToXmlAttr("JointPain", JointPain)
        result += ToXmlAttr("JointSwelling", JointSwelling)
        result += ToXmlAttr("JointTenderness", JointTenderness)
        result += ToXmlAttr("JointDeformity", JointDeformity)
        result += ToXmlAttr("JointSymptomTypeStr", JointSymptomTypeStr)
        result += ToXmlAttr("LeftLateralFlexion", LeftLateralFlexion)
        result += ToXmlAttr("LeftRotation", LeftRotation)
        result += ToXmlAttr("Pronation", Pronation)
        result += ToXmlAttr("RightLateralFlexion", RightLateralFlexion)
        result += ToXmlAttr("RightRotation", RightRotation)
        result += ToXmlAttr("SideStr", SideStr)
        result += ToXmlAttr("Supination", Supination)
        result += "></joint_symptom>"
        Return result
    End Function

    ''' <summary>
    ''' Starts from a new instance and copies each string attribute through setFrmXmlAttr, passing
    ''' False as the last argument for these string properties. The two enums are decoded
    ''' afterwards: a missing or unknown JointSymptomTypeStr leaves the type as a new instance has
    ''' it. A missing SideStr leaves the side unchanged, while a present but unrecognised one sets
    ''' NotSet.
    ''' </summary>
    Public Shared Function LoadFromXML(ByVal ele As XmlElement) As JointSymptom
        Dim result As New JointSymptom

        setFrmXmlAttr("Abduction", ele, result, "Abduction", False)
        setFrmXmlAttr("ActivePassive", ele, result, "ActivePassive", False)
        setFrmXmlAttr("Adduction", ele, result, "Adduction", False)
        setFrmXmlAttr("Eversion", ele, result, "Eversion", False)
        setFrmXmlAttr("Extension", ele, result, "Extension", False)
        setFrmXmlAttr("ExtRotation", ele, result, "ExtRotation", False)
        setFrmXmlAttr("Flexion", ele, result, "Flexion", False)
        setFrmXmlAttr("IntRotation", ele, result, "IntRotation", False)
        setFrmXmlAttr("Inversion", ele, result, "Inversion", False)
        setFrmXmlAttr("JointInstability", ele, result, "JointInstability", False)
        setFrmXmlAttr("JointLocking", ele, result, "JointLocking", False)
        setFrmXmlAttr("JointName", ele, result, "JointName", False)
        setFrmXmlAttr("JointPain", ele, result, "JointPain", False)
        setFrmXmlAttr("JointSwelling", ele, result, "JointSwelling", False)
        setFrmXmlAttr("LeftLateralFlexion", ele, result, "LeftLateralFlexion", False)
        setFrmXmlAttr("LeftRotation", ele, result, "LeftRotation", False)
        setFrmXmlAttr("Pronation", ele, result, "Pronation", False)
        setFrmXmlAttr("RightLateralFlexion", ele, result, "RightLateralFlexion", False)
        setFrmXmlAttr("RightRotation", ele, result, "RightRotation", False)
        setFrmXmlAttr("Supination", ele, result, "Supination", False)
        setFrmXmlAttr("JointTenderness", ele, result, "JointTenderness", False)
        setFrmXmlAttr("JointDeformity", ele, result, "JointDeformity", False)

        Dim tmp As String

        If ele.HasAttribute("JointSymptomTypeStr") Then
            tmp = ele.GetAttribute("JointSymptomTypeStr")

            ' UCase makes matching case-insensitive, so "rom", "ROM" and "Rom" all select ROM.
            Select Case UCase(tmp)
                Case "HISTORY"
                    result.JointSymptomType = JointSymptomType.History
                Case "ROM"
                    result.JointSymptomType = JointSymptomType.ROM
                Case "EXAMINATION"
                    result.JointSymptomType = JointSymptomType.Examination
            End Select
        End If

        If ele.HasAttribute("SideStr") Then
            tmp = ele.GetAttribute("SideStr")

            Select Case UCase(tmp)
                Case "LEFT"
                    result.Side = Side.Left
                Case "RIGHT"
                    result.Side = Side.Right
                Case "BOTH"
                    result.Side = Side.Both
                Case Else
                    result.Side = Side.NotSet
            End Select
        End If

        Return result

    End Function


    ''' <summary>
    ''' Reads the same attributes from the node at ele.Current, so the caller must already have
    ''' moved the iterator onto the joint_symptom element. XPathNavigator.GetAttribute returns an
    ''' empty string for a missing attribute. So a missing SideStr ends as NotSet here, where the
    ''' XmlElement overload would leave the side untouched.
    ''' </summary>
    Public Shared Function LoadFromXML(ByVal ele As XPathNodeIterator) As JointSymptom
        Dim result As New JointSymptom

        setFrmXmlAttr("Abduction", ele, result, "Abduction", False)
        setFrmXmlAttr("ActivePassive", ele, result, "ActivePassive", False)
        setFrmXmlAttr("Adduction", ele, result, "Adduction", False)
        setFrmXmlAttr("Eversion", ele, result, "Eversion", False)
        setFrmXmlAttr("Extension", ele, result, "Extension", False)
        setFrmXmlAttr("ExtRotation", ele, result, "ExtRotation", False)
        setFrmXmlAttr("Flexion", ele, result, "Flexion", False)
        setFrmXmlAttr("IntRotation", ele, result, "IntRotation", False)
        setFrmXmlAttr("Inversion", ele, result, "Inversion", False)
        setFrmXmlAttr("JointInstability", ele, result, "JointInstability", False)
        setFrmXmlAttr("JointLocking", ele, result, "JointLocking", False)
        setFrmXmlAttr("JointName", ele, result, "JointName", False)
        setFrmXmlAttr("JointPain", ele, result, "JointPain", False)
        setFrmXmlAttr("JointSwelling", ele, result, "JointSwelling", False)
        setFrmXmlAttr("LeftLateralFlexion", ele, result, "LeftLateralFlexion", False)
        setFrmXmlAttr("LeftRotation", ele, result, "LeftRotation", False)
        setFrmXmlAttr("Pronation", ele, result, "Pronation", False)
        setFrmXmlAttr("RightLateralFlexion", ele, result, "RightLateralFlexion", False)
        setFrmXmlAttr("RightRotation", ele, result, "RightRotation", False)
        setFrmXmlAttr("Supination", ele, result, "Supination", False)
        setFrmXmlAttr("JointTenderness", ele, result, "JointTenderness", False)
        setFrmXmlAttr("JointDeformity", ele, result, "JointDeformity", False)


        Dim tmp As String

        ' Exceptions from reading the attribute are discarded, so a failed read does not stop the
        ' load.
        Try
            tmp = ele.Current.GetAttribute("JointSymptomTypeStr", "")
        Catch ex As Exception
        End Try

        ' An empty string matches none of these cases, so the type stays as a new instance has it.
        Select Case UCase(tmp)
            Case "HISTORY"
                result.JointSymptomType = JointSymptomType.History
            Case "ROM"
                result.JointSymptomType = JointSymptomType.ROM
            Case "EXAMINATION"
                result.JointSymptomType = JointSymptomType.Examination
        End Select

        Try
            tmp = ele.Current.GetAttribute("SideStr", "")
        Catch ex As Exception
        End Try

        Select Case UCase(tmp)
            Case "LEFT"
                result.Side = Side.Left
            Case "RIGHT"
                result.Side = Side.Right
            Case "BOTH"
                result.Side = Side.Both
            Case Else
                result.Side = Side.NotSet
        End Select

        Return result

    End Function


#End Region
End Class

''' <summary>
''' Holds one breast lump finding: a side, a free-text location, and a length and width that GetText
''' prints in mm.
''' </summary>
Public Class BreastLump
    Private mSide As Side
    Private mLocation As String
    ''' <summary>
    ''' A value of -1 marks a size as not recorded. LengthStr and WidthStr treat any value of zero
    ''' or below as missing.
    ''' </summary>
    Private mLength As Integer = -1
    Private mWidth As Integer = -1

    ''' <summary>
    ''' Side.Both is written as "BILATERAL" here, where JointSymptom writes "Both". Each class's
    ''' loaders match only their own word, so the two classes' side attributes are not
    ''' interchangeable.
    ''' </summary>
    Public ReadOnly Property SideStr() As String
        Get
            Select Case mSide
                Case Side.Left : Return "LEFT"
                Case Side.Right : Return "RIGHT"
                Case Side.Both : Return "BILATERAL"
                Case Else : Return ""
            End Select
        End Get
    End Property
    Public Property Location() As String
        Get
            Return mLocation
        End Get
        Set(ByVal Value As String)
            mLocation = Value
        End Set
    End Property
    Public Property Length() As Integer
        Get
            Return mLength
        End Get
        Set(ByVal Value As Integer)
            mLength = Value
        End Set
    End Property
    Public Property Width() As Integer
        Get
            Return mWidth
        End Get
        Set(ByVal Value As Integer)
            mWidth = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the length when it is positive. If only the width is positive, it returns "0" so
    ''' that GetText still prints a full length-by-width pair; if neither is positive, it returns
    ''' "". Example: Length -1 and Width 15 give "0", so the text reads "0 mm X 15 mm".
    ''' </summary>
    Public ReadOnly Property LengthStr() As String
        Get
            If mLength > 0 Then
                Return "" & mLength
            ElseIf mWidth > 0 Then
                Return "0"
            Else
                Return ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Mirrors LengthStr. Whenever LengthStr is non-empty this is non-empty too, so GetText never
    ''' leaves a dangling " mm X " at the end.
    ''' </summary>
    Public ReadOnly Property WidthStr() As String
        Get
            If mWidth > 0 Then
                Return "" & mWidth
            ElseIf mLength > 0 Then
                Return "0"
            Else
                Return ""
            End If
        End Get
    End Property
    Public Property Side() As Side
        Get
            Return mSide
        End Get
        Set(ByVal Value As Side)
            mSide = Value
        End Set
    End Property
    Public ReadOnly Property Text() As String
        Get
            Return GetText()
        End Get
    End Property

    ''' <summary>
    ''' Example: Side Left, Location "upper outer", Length 20, Width 15 gives "Left Breast Lump
    ''' upper outer:20 mm X 15 mm"; there is no space after the colon. With neither size recorded,
    ''' the text ends at the colon, and &amp; turns a Nothing location into an empty string.
    ''' </summary>
    Public Function GetText() As String
        Dim result As String = "" & "Breast Lump " & Location & ":"
        If Trim(SideStr) <> "" Then
            ' StrConv ProperCase turns "LEFT" into "Left" and "BILATERAL" into "Bilateral" for
            ' display, while SideStr stays upper case for the XML.
            result = StrConv(SideStr, VbStrConv.ProperCase) + " " + result
        End If

        If LengthStr <> "" Then
            result = result + LengthStr + " mm X "
        End If

        If WidthStr <> "" Then
            result = result + WidthStr + " mm"
        End If

        Return result
    End Function

#Region "Attributes"

    ''' <summary>
    ''' Writes Length and Width as their integer text, so an unrecorded size is stored as "-1"
    ''' rather than left out. The side goes out as its word through SideStr.
    ''' </summary>
    Public Function GetXML() As String
        Dim result As String = "<breast_lump "
        result += ToXmlAttr("SideStr", SideStr)
        result += ToXmlAttr("Location", Location)
        result += ToXmlAttr("Length", CStr(Length))
        result += ToXmlAttr("Width", CStr(Width))

        result += "></breast_lump>"
        Return result
    End Function

    ''' <summary>
    ''' Passes True as the last argument only for the Integer properties Length and Width. An absent
    ''' SideStr leaves the side unchanged, while any unknown word sets NotSet; this includes "BOTH",
    ''' which JointSymptom would accept.
    ''' </summary>
    Public Shared Function LoadFromXML(ByVal ele As XmlElement) As BreastLump
        Dim result As New BreastLump

        setFrmXmlAttr("Location", ele, result, "Location", False)
        setFrmXmlAttr("Length", ele, result, "Length", True)
        setFrmXmlAttr("Width", ele, result, "Width", True)

        If ele.HasAttribute("SideStr") Then
            Dim tmp As String = ele.GetAttribute("SideStr")

            Select Case UCase(tmp)
                Case "LEFT"
                    result.Side = Side.Left
                Case "RIGHT"
                    result.Side = Side.Right
                Case "BILATERAL"
                    result.Side = Side.Both
                Case Else
                    result.Side = Side.NotSet
            End Select
        End If

        Return result

    End Function


    ''' <summary>
    ''' Reads from ele.Current, so the iterator must already be on the breast_lump element. A
    ''' missing SideStr comes back from GetAttribute as an empty string, which falls to Case Else
    ''' and sets NotSet.
    ''' </summary>
    Public Shared Function LoadFromXML(ByVal ele As XPathNodeIterator) As BreastLump
        Dim result As New BreastLump

        setFrmXmlAttr("Location", ele, result, "Location", False)
        setFrmXmlAttr("Length", ele, result, "Length", True)
        setFrmXmlAttr("Width", ele, result, "Width", True)
        Dim tmp As String
        Try
            tmp = ele.Current.GetAttribute("SideStr", "")
        Catch ex As Exception
        End Try

        Select Case UCase(tmp)
            Case "LEFT"
                result.Side = Side.Left
            Case "RIGHT"
                result.Side = Side.Right
            Case "BILATERAL"
                result.Side = Side.Both
            Case Else
                result.Side = Side.NotSet
        End Select

        Return result

    End Function

#End Region
End Class
