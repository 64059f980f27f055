' Holds one observation result (an OBX segment of an ORU R01 message) as stored in the database.
' Its properties expose the observation identifier, value, units, reference range, status and
' abnormal flag. The record ID is fixed at construction, and after that only setID can change it,
' from inside the assembly. Most string setters compare the new value with the current one
' ignoring case and keep the old value when they match, so only a change beyond letter case is
' stored. IsRTF checks the three identifier fields to tell whether the result carries RTF content.
#Region " Imports "

#End Region

Public Class HL7ResultDBObject

#Region " Class Member Declarations "
    ''' <summary>
    ''' Record ID. It is -1 when built with the parameterless constructor, otherwise the value
    ''' passed in or later given to setID.
    ''' </summary>
    Private _ID As Integer

    ' Fields that define ORU R01 Message when saved to database.
    Private _ResOBXID As String
    ''' <summary>
    ''' Stored and read through PORQ_ID, since no property carries this field's own name.
    ''' </summary>
    Private _OBSRequestID As Integer
    Private _ResOBXValueType As String
    Private _ResOBXObsIdentifier As String
    Private _ResOBXObsIdentifierText As String
    Private _ResOBXObsIdentifierCoding As String
    Private _ResOBXObsValue As String  ' TX .65535 for Text Value, ST 199 for shorttext value
    Private _ResOBXUnitsIdentifier As String
    Private _ResOBXUnitsText As String
    Private _ResOBXUnitsCoding As String
    Private _ResOBXReferencesRange As String
    Private _ResOBXResultStatus As String
    Private _ResObxAbnormalFlag As String
    Private _ResOBXObsShortValue As String  ' TX .65535 for Text Value, ST 199 for shorttext value
#End Region

    Public Sub New()
        _ID = -1
    End Sub

    Public Sub New(ByVal iden As Integer)
        _ID = iden
    End Sub

    ''' <summary>
    ''' Read-only to callers outside the assembly, so setID is the only way to change it after
    ''' construction.
    ''' </summary>
    Public ReadOnly Property ID() As Integer
        Get
            Return _ID
        End Get
    End Property

    Public Property ResOBXResultStatus() As String
        Get
            Return _ResOBXResultStatus
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text ignores case, so setting "final" over a stored
            ' "FINAL" keeps "FINAL". The other string setters work the same way, except ResOBXID.
            If StrComp(Value, Me.ResOBXResultStatus, CompareMethod.Text) <> 0 Then
                _ResOBXResultStatus = Value
            End If
        End Set
    End Property

    Public Property ResOBXReferencesRange() As String
        Get
            Return _ResOBXReferencesRange
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.ResOBXReferencesRange, CompareMethod.Text) <> 0 Then
                _ResOBXReferencesRange = Value
            End If
        End Set
    End Property

    Public Property ResOBXUnitsCoding() As String
        Get
            Return _ResOBXUnitsCoding
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.ResOBXUnitsCoding, CompareMethod.Text) <> 0 Then
                _ResOBXUnitsCoding = Value
            End If
        End Set
    End Property

    Public Property ResOBXUnitsText() As String
        Get
            Return _ResOBXUnitsText
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.ResOBXUnitsText, CompareMethod.Text) <> 0 Then
                _ResOBXUnitsText = Value
            End If
        End Set
    End Property

    Public Property ResOBXUnitsIdentifier() As String
        Get
            Return _ResOBXUnitsIdentifier
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.ResOBXUnitsIdentifier, CompareMethod.Text) <> 0 Then
                _ResOBXUnitsIdentifier = Value
            End If
        End Set
    End Property

    Public Property ResOBXObsValue() As String
        Get
            Return _ResOBXObsValue
        End Get
        Set(ByVal Value As String)
            ' Because the comparison ignores case, a result that differs from the stored one only
            ' in capitalisation is not written and the stored spelling stays.
            If StrComp(Value, Me.ResOBXObsValue, CompareMethod.Text) <> 0 Then
                _ResOBXObsValue = Value
            End If
        End Set
    End Property
    Public Property ResOBXObsShortValue() As String
        Get
            Return _ResOBXObsShortValue
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.ResOBXObsShortValue, CompareMethod.Text) <> 0 Then
                _ResOBXObsShortValue = Value
            End If
        End Set
    End Property

    Public Property ResOBXObsIdentifierCoding() As String
        Get
            Return _ResOBXObsIdentifierCoding
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.ResOBXObsIdentifierCoding, CompareMethod.Text) <> 0 Then
                _ResOBXObsIdentifierCoding = Value
            End If
        End Set
    End Property

    Public Property ResOBXObsIdentifierText() As String
        Get
            Return _ResOBXObsIdentifierText
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.ResOBXObsIdentifierText, CompareMethod.Text) <> 0 Then
                _ResOBXObsIdentifierText = Value
            End If
        End Set
    End Property

    Public Property ResOBXObsIdentifier() As String
        Get
            Return _ResOBXObsIdentifier
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.ResOBXObsIdentifier, CompareMethod.Text) <> 0 Then
                _ResOBXObsIdentifier = Value
            End If
        End Set
    End Property

    Public Property ResOBXValueType() As String
        Get
            Return _ResOBXValueType
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.ResOBXValueType, CompareMethod.Text) <> 0 Then
                _ResOBXValueType = Value
            End If
        End Set
    End Property

    Public Property ResOBXID() As String
        Get
            Return _ResOBXID
        End Get
        Set(ByVal Value As String)
            ' Unlike the other string setters, this one always assigns, so a change in letter case
            ' alone is stored.
            _ResOBXID = Value
        End Set
    End Property
    Public Property PORQ_ID() As Integer
        Get
            Return _OBSRequestID
        End Get
        Set(ByVal Value As Integer)
            ' Plain integer comparison, so assigning the current value changes nothing.
            If Value <> PORQ_ID Then
                _OBSRequestID = Value
            End If
        End Set
    End Property
    Public Property ResOBXAbnormalFlag() As String
        Get
            Return _ResObxAbnormalFlag
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Me.ResOBXAbnormalFlag, CompareMethod.Text) <> 0 Then
                _ResObxAbnormalFlag = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Friend, so only code in this assembly can reassign the ID that the public ID property
    ''' exposes read-only.
    ''' </summary>
    Friend Sub setID(ByVal iden As Integer)
        _ID = iden
    End Sub

    Public Function IsRTF() As Boolean
        ' Trim turns a Nothing field into an empty string, so unset identifiers do not throw.
        ' Contains is case-sensitive, so "Report RTF" in any one field gives True, while "report
        ' rtf" in all three fields gives False.
        If (Not (Trim(ResOBXObsIdentifier).Contains("RTF")) AndAlso Not (Trim(ResOBXObsIdentifierText).Contains("RTF")) AndAlso Not (Trim(ResOBXObsIdentifierCoding).Contains("RTF"))) Then
            Return False
        Else
            Return True
        End If
    End Function

End Class
