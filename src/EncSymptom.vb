' Models one encounter symptom as an editable record. Each property setter stores a new value only
' when it differs, comparing strings case-insensitively. A stored change marks the record dirty
' for saving and for the current edit session, then raises that property's own event followed by a
' PropertyChanged notification. BeginEdit, EndEdit and CancelEdit implement IEditableObject: they
' snapshot every field and hold back PropertyChanged while editing, then announce one "All"
' change, restore the snapshot, or ask the container through RemoveMe to drop a record that was
' never committed. GetText renders the values as an English sentence, and GetXML writes them as
' one symptom element, returning Nothing when IsEmpty finds no recorded finding.
Option Strict On
Imports System.ComponentModel
Imports HWSCommon.Enums
Imports System.Windows.Forms


''' <summary>
''' Implements IEditableObject so a bound list or grid can start, commit or roll back edits on one
''' symptom at a time.
''' </summary>
Public Class EncSymptom
    Implements IEditableObject
#Region " Enums "

#End Region

#Region " Constants "
    ''' <summary>
    ''' Element name used for both the opening and the closing tag written by GetXML.
    ''' </summary>
    Public Const XML_ROOT As String = "symptom"
#End Region

#Region " Declarations "
    Private mvarID As Integer
    Private mvarCode As String
    Private mvarName As String
    Private mvarDiagnosis As EncDiagType
    Private mvarSeverity As Severity
    Private mvarDuration As String
    Private mvarDurationType As DurationType
    Private mvarSide As Side
    ''' <summary>
    ''' Minus one marks "no numeric value". IsEmpty treats it as unset, and GetXML omits the val
    ''' attribute while it holds.
    ''' </summary>
    Private mvarNumVal As Integer = -1
    Private mvarAbnormalType As String
    Private mvarLocation As String
    Private mvarWidth As String
    Private mvarHeight As String
    ''' <summary>
    ''' Persistence dirty flag, set by every stored change and cleared only by clearDirty. It is
    ''' separate from mIsEditableDirty, which tracks only the current edit session.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Starts True for a freshly constructed symptom and stays so until clearNew is called.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    Private mvarEnmEncSymptomType As EnmEncSymptomType
    Private mvarPatientID As Integer
    Private mvarEncounterID As Integer
    Private mvarSymptomGroup As SymptomGroup
#End Region

#Region " Public Properties "
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Integer and enum setters store and notify only on a real change, so assigning the
            ' current value leaves both dirty flags untouched.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                ' Lets EndEdit know that something changed since BeginEdit, so it can raise one
                ' combined notification.
                mIsEditableDirty = True
                ' The per-property event fires even inside an edit session; only the generic
                ' PropertyChanged is held back while mIsEditing is set.
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Code() As String
        Get
            Return mvarCode
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text ignores case and treats Nothing as an empty string.
            ' Changing "cough" to "Cough", or Nothing to "", counts as no change, so the old
            ' casing is kept and nothing is marked dirty.
            If StrComp(mvarCode, Value, CompareMethod.Text) <> 0 Then
                mvarCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarName, Value, CompareMethod.Text) <> 0 Then
                mvarName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Diagnosis() As EncDiagType
        Get
            Return mvarDiagnosis
        End Get
        Set(ByVal Value As EncDiagType)
            If mvarDiagnosis <> Value Then
                mvarDiagnosis = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDiagnosisChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Severity() As Severity
        Get
            Return mvarSeverity
        End Get
        Set(ByVal Value As Severity)
            If mvarSeverity <> Value Then
                mvarSeverity = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSeverityChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Duration() As String
        Get
            Return mvarDuration
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDuration, Value, CompareMethod.Text) <> 0 Then
                mvarDuration = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDurationChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property DurationType() As DurationType
        Get
            Return mvarDurationType
        End Get
        Set(ByVal Value As DurationType)
            If mvarDurationType <> Value Then
                mvarDurationType = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDurationTypeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Side() As Side
        Get
            Return mvarSide
        End Get
        Set(ByVal Value As Side)
            If mvarSide <> Value Then
                mvarSide = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSideChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any non-negative value makes IsEmpty false and is written out as the val attribute by
    ''' GetXML.
    ''' </summary>
    Public Property NumVal() As Integer
        Get
            Return mvarNumVal
        End Get
        Set(ByVal Value As Integer)
            If mvarNumVal <> Value Then
                mvarNumVal = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNumValChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property AbnormalType() As String
        Get
            Return mvarAbnormalType
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarAbnormalType, Value, CompareMethod.Text) <> 0 Then
                mvarAbnormalType = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAbnormalTypeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Location() As String
        Get
            Return mvarLocation
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarLocation, Value, CompareMethod.Text) <> 0 Then
                mvarLocation = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnLocationChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Width() As String
        Get
            Return mvarWidth
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarWidth, Value, CompareMethod.Text) <> 0 Then
                mvarWidth = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWidthChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Height() As String
        Get
            Return mvarHeight
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarHeight, Value, CompareMethod.Text) <> 0 Then
                mvarHeight = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHeightChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Distinct from mIsEditableNew, which belongs to the edit cycle and is cleared by the first
    ''' EndEdit rather than by clearNew.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property

    Public Property EnmEncSymptomType() As EnmEncSymptomType
        Get
            Return mvarEnmEncSymptomType
        End Get
        Set(ByVal Value As EnmEncSymptomType)
            ' Unlike most setters there is no equality check, so assigning the current value still
            ' marks both dirty flags and raises both events.
            mvarEnmEncSymptomType = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnEnmEncSymptomTypeChanged(EventArgs.Empty)
        End Set
    End Property

    Public Property PatientID() As Integer
        Get
            Return mvarPatientID
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientID <> Value Then
                mvarPatientID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property EncounterID() As Integer
        Get
            Return mvarEncounterID
        End Get
        Set(ByVal Value As Integer)
            If mvarEncounterID <> Value Then
                mvarEncounterID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnEncounterIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SymptomGroup() As SymptomGroup
        Get
            Return mvarSymptomGroup
        End Get
        Set(ByVal Value As SymptomGroup)
            ' Also has no equality check: every assignment, including an identical one, counts as
            ' a change.
            mvarSymptomGroup = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnSymptomGroupChanged(EventArgs.Empty)
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Raised through OnPropertyChanged, which drops it while an edit session is open.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler
    ''' <summary>
    ''' Raised by CancelEdit when a record that has never been through EndEdit is cancelled, so the
    ''' owning collection can discard it.
    ''' </summary>
    Public Event RemoveMe As EventHandler

#Region " Event Handlers "
    Public Event IDChanged As EventHandler
    Public Event CodeChanged As EventHandler
    Public Event NameChanged As EventHandler
    Public Event DiagnosisChanged As EventHandler
    Public Event SeverityChanged As EventHandler
    Public Event DurationChanged As EventHandler
    Public Event DurationTypeChanged As EventHandler
    Public Event SideChanged As EventHandler
    Public Event NumValChanged As EventHandler
    Public Event AbnormalTypeChanged As EventHandler
    Public Event LocationChanged As EventHandler
    Public Event WidthChanged As EventHandler
    Public Event HeightChanged As EventHandler
    Public Event EnmEncSymptomTypeChanged As EventHandler
    Public Event PatientIDChanged As EventHandler
    Public Event EncounterIDChanged As EventHandler
    Public Event SymptomGroupChanged As EventHandler


#End Region

#Region " Change Event Handlers "
    Protected Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        ' Suppressing notifications while editing stops a bound list from refreshing on every
        ' keystroke. EndEdit then sends one "All" notice instead.
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ''' <summary>
    ''' Wraps a property name in PropertyChangedEventArgs so each On*Changed method needs only the
    ''' name string.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Each On*Changed method raises its specific event first, then a PropertyChanged carrying the
    ''' matching property name.
    ''' </summary>
    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnCodeChanged(ByVal e As EventArgs)
        RaiseEvent CodeChanged(Me, e)
        OnPropertyChangedMethod("Code")
    End Sub

    Protected Sub OnNameChanged(ByVal e As EventArgs)
        RaiseEvent NameChanged(Me, e)
        OnPropertyChangedMethod("Name")
    End Sub

    Protected Sub OnDiagnosisChanged(ByVal e As EventArgs)
        RaiseEvent DiagnosisChanged(Me, e)
        OnPropertyChangedMethod("Diagnosis")
    End Sub

    Protected Sub OnSeverityChanged(ByVal e As EventArgs)
        RaiseEvent SeverityChanged(Me, e)
        OnPropertyChangedMethod("Severity")
    End Sub

    Protected Sub OnDurationChanged(ByVal e As EventArgs)
        RaiseEvent DurationChanged(Me, e)
        OnPropertyChangedMethod("Duration")
    End Sub

    Protected Sub OnDurationTypeChanged(ByVal e As EventArgs)
        RaiseEvent DurationTypeChanged(Me, e)
        OnPropertyChangedMethod("DurationType")
    End Sub

    Protected Sub OnSideChanged(ByVal e As EventArgs)
        RaiseEvent SideChanged(Me, e)
        OnPropertyChangedMethod("Side")
    End Sub

    Protected Sub OnNumValChanged(ByVal e As EventArgs)
        RaiseEvent NumValChanged(Me, e)
        OnPropertyChangedMethod("NumVal")
    End Sub

    Protected Sub OnAbnormalTypeChanged(ByVal e As EventArgs)
        RaiseEvent AbnormalTypeChanged(Me, e)
        OnPropertyChangedMethod("AbnormalType")
    End Sub

    Protected Sub OnLocationChanged(ByVal e As EventArgs)
        RaiseEvent LocationChanged(Me, e)
        OnPropertyChangedMethod("Location")
    End Sub

    Protected Sub OnWidthChanged(ByVal e As EventArgs)
        RaiseEvent WidthChanged(Me, e)
        OnPropertyChangedMethod("Width")
    End Sub

    Protected Sub OnHeightChanged(ByVal e As EventArgs)
        RaiseEvent HeightChanged(Me, e)
        OnPropertyChangedMethod("Height")
    End Sub

    Protected Sub OnEnmEncSymptomTypeChanged(ByVal e As EventArgs)
        RaiseEvent EnmEncSymptomTypeChanged(Me, e)
        OnPropertyChangedMethod("EnmEncSymptomType")
    End Sub

    Protected Sub OnPatientIDChanged(ByVal e As EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub

    Protected Sub OnEncounterIDChanged(ByVal e As EventArgs)
        RaiseEvent EncounterIDChanged(Me, e)
        OnPropertyChangedMethod("EncounterID")
    End Sub

    Protected Sub OnSymptomGroupChanged(ByVal e As EventArgs)
        RaiseEvent SymptomGroupChanged(Me, e)
        OnPropertyChangedMethod("SymptomGroup")
    End Sub

#End Region

    ''' <summary>
    ''' Friend, so only code in the same assembly can clear the flag. It does not touch the
    ''' edit-session flag or the snapshot.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' After this call IsNew reports False. The edit cycle's own new flag is unaffected.
    ''' </summary>
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

#Region " Memento Pattern Implementation "

#Region " Declarations "
    ''' <summary>
    ''' Snapshot copies of the stored fields. SaveState fills them and RestoreState copies them
    ''' back.
    ''' </summary>
    Dim mID As Integer
    Dim mCode As String
    Dim mName As String
    Dim mDiagnosis As EncDiagType
    Dim mSeverity As Severity
    Dim mDuration As String
    Dim mDurationType As DurationType
    Dim mSide As Side
    Dim mNumVal As Integer
    Dim mAbnormalType As String
    Dim mLocation As String
    Dim mWidth As String
    Dim mHeight As String
    Dim mIsDirty As Boolean
    Dim mIsNew As Boolean
    ''' <summary>
    ''' Set by property setters and by the setters' change tracking, reset by BeginEdit and EndEdit.
    ''' It decides whether EndEdit raises the "All" notification.
    ''' </summary>
    Dim mIsEditableDirty As Boolean = False
    ''' <summary>
    ''' True between SaveState and EndEdit, RestoreState or the removal branch of CancelEdit. While
    ''' it is set, PropertyChanged is suppressed and a repeated BeginEdit is ignored.
    ''' </summary>
    Dim mIsEditing As Boolean = False
    ''' <summary>
    ''' True until the first EndEdit. While it holds, CancelEdit removes the record instead of
    ''' restoring it.
    ''' </summary>
    Dim mIsEditableNew As Boolean = True
    Dim mEnmEncSymptomType As EnmEncSymptomType
    Dim mPatientID As Integer
    Dim mEncounterID As Integer
    Dim mSymptomGroup As SymptomGroup
#End Region
    'IEditableObject Members
    Public Overridable Sub BeginEdit() Implements IEditableObject.BeginEdit
        'Save the original values 
        If Not mIsEditing Then
            ' Guarded by mIsEditing, so nested BeginEdit calls keep the snapshot taken by the
            ' first one.
            SaveState()
            ' Cleared after the snapshot so only changes made during this session trigger the
            ' notification in EndEdit.
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements IEditableObject.CancelEdit
        ' CancelEdit outside an edit session does nothing.
        If mIsEditing Then
            'here we need to set properies to the backup copy
            If mIsEditableNew Then
                'this is dead, tell the container to remove it
                OnRemoveMe(New EventArgs)
                ' The fields are not restored in this branch, because the container is expected to
                ' discard the whole record.
                mIsEditing = False
            Else
                'not a new object just editing so 
                'restore its state prior to begin edit
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements IEditableObject.EndEdit
        ' Runs unconditionally, so EndEdit without a matching BeginEdit still commits the record
        ' as no longer new.
        mIsEditing = False
        mIsEditableNew = False
        ' A single "All" notice replaces the per-property PropertyChanged events that were
        ' suppressed during the session.
        If mIsEditableDirty Then
            OnPropertyChanged(New PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub

    Private Sub SaveState()
        ' Setting the flag here, before copying, is what starts suppressing PropertyChanged for
        ' the session.
        mIsEditing = True
        mID = mvarID
        mCode = mvarCode
        mName = mvarName
        mDiagnosis = mvarDiagnosis
        mSeverity = mvarSeverity
        mDuration = mvarDuration
        mDurationType = mvarDurationType
        mSide = mvarSide
        mNumVal = mvarNumVal
        mAbnormalType = mvarAbnormalType
        mLocation = mvarLocation
        mWidth = mvarWidth
        mHeight = mvarHeight
        mEnmEncSymptomType = mvarEnmEncSymptomType
        mPatientID = mvarPatientID
        mEncounterID = mvarEncounterID
        mSymptomGroup = mvarSymptomGroup
        ' Both flags are saved too, so a cancelled edit also rolls back whether the record counts
        ' as unsaved or new.
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    ''' <summary>
    ''' Writes the fields directly rather than through the setters, so no change events fire and
    ''' neither dirty flag is set by the rollback itself.
    ''' </summary>
    Private Sub RestoreState()
        mvarID = mID
        mvarCode = mCode
        mvarName = mName
        mvarDiagnosis = mDiagnosis
        mvarSeverity = mSeverity
        mvarDuration = mDuration
        mvarDurationType = mDurationType
        mvarSide = mSide
        mvarNumVal = mNumVal
        mvarAbnormalType = mAbnormalType
        mvarLocation = mLocation
        mvarWidth = mWidth
        mvarHeight = mHeight
        mvarIsDirty = mIsDirty
        mvarEnmEncSymptomType = mEnmEncSymptomType
        mvarPatientID = mPatientID
        mvarEncounterID = mEncounterID
        mvarSymptomGroup = mSymptomGroup
        mvarIsNew = mIsNew
        ' Ends the session. PropertyChanged notifications resume after this point.
        mIsEditing = False
    End Sub
#End Region


#Region " Methods "
    ''' <summary>
    ''' A symptom counts as empty when Diagnosis is the enum's zero value, Height, Width and
    ''' Location are blank, and NumVal is still minus one. Code, Name, Severity, Duration and Side
    ''' are ignored, so a named symptom with only a duration is still empty.
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            If Diagnosis <> 0 Then Return False
            ' Trim turns whitespace-only text into an empty string, and VB string comparison
            ' treats Nothing as equal to "".
            If Trim(mvarHeight) <> "" Then Return False
            If Trim(mvarWidth) <> "" Then Return False
            If Trim(mvarLocation) <> "" Then Return False
            If mvarNumVal <> -1 Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Builds the sentence in a fixed order: severity word, diagnosis prefix, Name, graded or
    ''' direction suffix, duration phrase, side phrase, then a full stop. With Severity Moderate,
    ''' Diagnosis Abnormal, Name "cough", Duration "3", DurationType Day and Side Left, the result
    ''' is "Moderate Abnormal cough for 3 Days on left side."
    ''' </summary>
    Public Function GetText() As String
        Dim Txt As String
        Dim DurText As String
        Dim SideTxt As String
        ' Severity values other than the three listed add no word.
        Select Case Severity
            Case Severity.Mild : Txt += "Mild "
            Case Severity.Moderate : Txt += "Moderate "
            Case Severity.Severe : Txt += "Severe "
            Case Else : Txt += ""
        End Select
        ' Only Abnormal, No and Normal put a word before the name. Graded values such as PlusOne
        ' or Zero add nothing here, because the next Select appends their marker after the name.
        Select Case Diagnosis
            Case EncDiagType.Abnormal : Txt += "Abnormal "
            Case EncDiagType.No : Txt += "No "
            Case EncDiagType.Normal : Txt += "Normal "
            Case EncDiagType.PlusFour
            Case EncDiagType.PlusOne
            Case EncDiagType.PlusThree
            Case EncDiagType.PlusTwo
            Case EncDiagType.Yes : Txt += ""
            Case EncDiagType.Zero
            Case Else : Txt += ""
        End Select
        Txt += Name
        ' Appends the grade after the name. For example, Name "edema" with Diagnosis PlusTwo gives
        ' "edema +2", and Zero gives "edema absent".
        Select Case Diagnosis
            Case EncDiagType.PlusFour : Txt += " +4"
            Case EncDiagType.PlusOne : Txt += " +1"
            Case EncDiagType.PlusThree : Txt += " +3"
            Case EncDiagType.PlusTwo : Txt += " +2"
            Case EncDiagType.Zero : Txt += " absent"
            Case EncDiagType.Trace : Txt += " trace"
            Case EncDiagType.PlusNone : Txt += " +"
            Case EncDiagType.PlusTwoNone : Txt += " ++"
            Case EncDiagType.PlusThreeNone : Txt += " +++"
            Case EncDiagType.None : Txt += " nil"
            Case EncDiagType.Minus : Txt += " -"

        End Select
        ' Direction markers come from a separate Select, so they are appended after the grade
        ' suffix.
        Select Case Diagnosis
            Case EncDiagType.Up : Txt += " UP"
            Case EncDiagType.Down : Txt += " DOWN"
            Case EncDiagType.Absent : Txt += " ABSENT"
        End Select
        'Duration
        DurText = Duration
        ' The phrase is built before the unit is known and is discarded by Case Else when
        ' DurationType is not one of the four units.
        DurText = " for " & DurText
        Select Case DurationType
            Case DurationType.Day
                DurText += " Day"
                ' Plural when the duration is blank or Val reads a number above 1. "1" gives "for
                ' 1 Day", while "2" or "1.5" gives "for 2 Days" or "for 1.5 Days".
                If Trim(Duration) = "" OrElse Val(Duration) > 1 Then
                    DurText += "s"
                End If
            Case DurationType.Week
                DurText += " Week"
                If Trim(Duration) = "" OrElse Val(Duration) > 1 Then
                    DurText += "s"
                End If
            Case DurationType.Month
                DurText += " Month"
                If Trim(Duration) = "" OrElse Val(Duration) > 1 Then
                    DurText += "s"
                End If
            Case DurationType.Year
                DurText += " Year"
                If Trim(Duration) = "" OrElse Val(Duration) > 1 Then
                    DurText += "s"
                End If
            Case Else
                ' With no recognised unit, the whole duration phrase is dropped, even if Duration
                ' has text.
                DurText = ""
        End Select
        Txt += DurText
        SideTxt = ""
        ' These are equality tests, so only an exact Left, Right or Both value adds a phrase here.
        If mvarSide = Side.Left Then Txt += " on left side"
        If mvarSide = Side.Right Then Txt += " on right side"
        If mvarSide = Side.Both Then Txt += " on both sides"
        Txt += "."
        Return Txt
    End Function

    ''' <summary>
    ''' Returns one element with every attribute produced by ToXmlAttr, in a fixed order: code,
    ''' name, diagnosis, abnormaltype, severity, duration, side, optional val, location, width and
    ''' height.
    ''' </summary>
    Public Function GetXML() As String
        Dim DurText As String
        Dim SideTxt As String
        Dim Xml As String
        ' An empty symptom produces Nothing rather than an element, so callers must handle a
        ' Nothing result.
        If IsEmpty Then Return Nothing
        Xml = "<" & XML_ROOT
        Xml += ToXmlAttr("code", Code)
        Xml += ToXmlAttr("name", Name)
        ' Only the listed diagnoses have text. Trace, Up, Down and the other values fall to Case
        ' Else and write an empty diagnosis attribute.
        Select Case Diagnosis
            Case EncDiagType.Abnormal : Xml += ToXmlAttr("diagnosis", "Abnormal")
            Case EncDiagType.No : Xml += ToXmlAttr("diagnosis", "No")
            Case EncDiagType.Normal : Xml += ToXmlAttr("diagnosis", "Normal")
            Case EncDiagType.PlusFour : Xml += ToXmlAttr("diagnosis", "+4")
            Case EncDiagType.PlusOne : Xml += ToXmlAttr("diagnosis", "+1")
            Case EncDiagType.PlusThree : Xml += ToXmlAttr("diagnosis", "+3")
            Case EncDiagType.PlusTwo : Xml += ToXmlAttr("diagnosis", "+2")
            Case EncDiagType.Yes : Xml += ToXmlAttr("diagnosis", "Yes")
            Case EncDiagType.Zero : Xml += ToXmlAttr("diagnosis", "0")
            Case Else : Xml += ToXmlAttr("diagnosis", "")
        End Select
        Xml += ToXmlAttr("abnormaltype", AbnormalType)

        Select Case Severity
            Case Severity.Mild : Xml += ToXmlAttr("severity", "Mild")
            Case Severity.Moderate : Xml += ToXmlAttr("severity", "Moderate")
            Case Severity.Severe : Xml += ToXmlAttr("severity", "Severe")
            Case Else : Xml += ToXmlAttr("severity", "")
        End Select
        ' Unlike GetText, a blank duration writes an empty attribute with no unit. A duration with
        ' an unrecognised unit keeps just the raw text.
        DurText = Duration
        If Trim(DurText) <> "" Then
            Select Case DurationType
                Case DurationType.Day
                    DurText += " Day"
                    ' Val reads the leading number of the text that already carries the unit. "3
                    ' Day" yields 3, which becomes "3 Days", while "1 Day" stays singular.
                    If Val(DurText) > 1 Then
                        DurText += "s"
                    End If
                Case DurationType.Week
                    DurText += " Week"
                    If Val(DurText) > 1 Then
                        DurText += "s"
                    End If
                Case DurationType.Month
                    DurText += " Month"
                    If Val(DurText) > 1 Then
                        DurText += "s"
                    End If
                Case DurationType.Year
                    DurText += " Year"
                    If Val(DurText) > 1 Then
                        DurText += "s"
                    End If
            End Select
            Xml += ToXmlAttr("duration", DurText)
        Else
            Xml += ToXmlAttr("duration", "")
        End If

        SideTxt = ""
        ' Side is tested bit by bit, so a value combining several flags lists each of them, in the
        ' fixed order of these checks.
        If (mvarSide And Side.Left) = Side.Left Then SideTxt += "Left,"
        If (mvarSide And Side.Right) = Side.Right Then SideTxt += "Right,"
        If (mvarSide And Side.Top) = Side.Top Then SideTxt += "Top,"
        If (mvarSide And Side.Bottom) = Side.Bottom Then SideTxt += "Bottom,"
        If (mvarSide And Side.Anterior) = Side.Anterior Then SideTxt += "Anterior,"
        If (mvarSide And Side.Posterior) = Side.Posterior Then SideTxt += "Posterior,"
        If (mvarSide And Side.Inferior) = Side.Inferior Then SideTxt += "Inferior,"
        If (mvarSide And Side.Superior) = Side.Superior Then SideTxt += "Superior,"
        ' Removes the trailing comma. Left plus Anterior becomes "Left,Anterior", and no flags
        ' gives an empty attribute.
        SideTxt = SideTxt.TrimEnd(CChar(","))
        Xml += ToXmlAttr("side", SideTxt)

        ' Zero is written, but the minus-one default leaves the val attribute out entirely.
        If NumVal >= 0 Then Xml += ToXmlAttr("val", CStr(NumVal))
        Xml += ToXmlAttr("location", Location)
        Xml += ToXmlAttr("width", Width)
        Xml += ToXmlAttr("height", Height)
        Xml += ">"
        ' The element has no content. The opening tag is closed at once and followed by a CRLF, so
        ' several symptoms can be appended one per line.
        Xml += "</" & XML_ROOT & ">" & vbCrLf
        Return Xml
    End Function
#End Region

End Class
