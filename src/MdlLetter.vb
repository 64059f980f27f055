''' <summary>
''' Converts field data types to one-letter codes and back, turns stream-type names into stream-type
''' values, expands one-letter status codes into role names and applies a chosen letter casing to
''' text. getHyperlinkTarget writes the letter codes into a custom field's hyperlink, and
''' getCustomByFieldText reads them back, so the two code tables here must stay in step. RecordID
''' pairs a record-id type with an integer value and an optional attached object. RecordIDs keeps
''' these in a typed list built on a binding-list base class, and its AddNew supplies empty entries.
''' </summary>
Module MdlLetter
    ''' <summary>
    ''' Unlisted types fall through to an empty string, so every type that must survive a round trip
    ''' needs a letter here and a matching case in fieldDataTypeFromgetCode.
    ''' </summary>
    Function getCodeFromFieldDataType(ByVal type As FieldDataType) As String
        Dim temp As String = ""
        Select Case type
            Case FieldDataType.Character
                temp = "C"
            Case FieldDataType.CharacterMultiLine
                temp = "M"
            Case FieldDataType.DateLong
                temp = "D"
            Case FieldDataType.DateShort
                temp = "E"
            Case FieldDataType.List
                temp = "L"
            Case FieldDataType.Number
                temp = "N"
            Case FieldDataType.YesNo
                temp = "B"
            Case FieldDataType.ListMulti
                temp = "J"
        End Select
        Return temp
    End Function

    Function fieldDataTypeFromgetCode(ByVal type As String) As FieldDataType
        ' Any code not listed, including an empty string, falls back to Character: "N" gives
        ' Number but "X" gives Character.
        Dim temp As FieldDataType = FieldDataType.Character
        Select Case type
            Case "C"
                temp = FieldDataType.Character
            Case "M"
                temp = FieldDataType.CharacterMultiLine
            Case "D"
                temp = FieldDataType.DateLong
            Case "E"
                temp = FieldDataType.DateShort
            Case "L"
                temp = FieldDataType.List
            Case "N"
                temp = FieldDataType.Number
            Case "B"
                temp = FieldDataType.YesNo
            Case "J"
                temp = FieldDataType.ListMulti
        End Select
        Return temp
    End Function

    Function getStreamTypeNm(ByVal ID As TXTextControl.StringStreamType) As String
        ' Enum.GetName returns Nothing when the value has no defined name.
        Return System.Enum.GetName(GetType(TXTextControl.StringStreamType), ID)
    End Function

    Function getStreamTypeID(ByVal name As String) As TXTextControl.StreamType
        ' Compares the name case-insensitively with the enum names of a fixed set of numeric
        ' values and returns the matching number typed as a StreamType; the StringStreamType name
        ' lookup only supplies each comparison string.
        If StrComp(name, getStreamTypeNm(CType(512, TXTextControl.StringStreamType)), CompareMethod.Text) = 0 Then
            Return CType(512, TXTextControl.StreamType)
        ElseIf StrComp(name, getStreamTypeNm(CType(256, TXTextControl.StringStreamType)), CompareMethod.Text) = 0 Then
            Return CType(256, TXTextControl.StreamType)
        ElseIf StrComp(name, getStreamTypeNm(CType(4, TXTextControl.StringStreamType)), CompareMethod.Text) = 0 Then
            Return CType(4, TXTextControl.StreamType)
        ElseIf StrComp(name, getStreamTypeNm(CType(2, TXTextControl.StringStreamType)), CompareMethod.Text) = 0 Then
            Return CType(2, TXTextControl.StreamType)
        ElseIf StrComp(name, getStreamTypeNm(CType(32, TXTextControl.StringStreamType)), CompareMethod.Text) = 0 Then
            Return CType(32, TXTextControl.StreamType)
        ElseIf StrComp(name, getStreamTypeNm(CType(64, TXTextControl.StringStreamType)), CompareMethod.Text) = 0 Then
            Return CType(64, TXTextControl.StreamType)
        ElseIf StrComp(name, getStreamTypeNm(CType(1, TXTextControl.StringStreamType)), CompareMethod.Text) = 0 Then
            Return CType(1, TXTextControl.StreamType)
        ElseIf StrComp(name, getStreamTypeNm(CType(16, TXTextControl.StringStreamType)), CompareMethod.Text) = 0 Then
            Return CType(16, TXTextControl.StreamType)
        ElseIf StrComp(name, getStreamTypeNm(CType(8, TXTextControl.StringStreamType)), CompareMethod.Text) = 0 Then
            Return CType(8, TXTextControl.StreamType)
        ElseIf StrComp(name, getStreamTypeNm(CType(128, TXTextControl.StringStreamType)), CompareMethod.Text) = 0 Then
            Return CType(128, TXTextControl.StreamType)
        End If

        ' A name that matches none of them yields the zero value of StreamType.
        Return New TXTextControl.StreamType
    End Function

    ''' <summary>
    ''' Any code other than D, R or A leaves the function without a Return, so it yields Nothing.
    ''' </summary>
    Function getStatus(ByVal val As String)
        Select Case val
            Case "D"
                Return "Doctor"
            Case "R"
                Return "Receptionist"
            Case "A"
                Return "Administrator"
        End Select
    End Function

    Function ConvertCasing(ByVal str As String, ByVal casing As LetterCasing) As String
        Select Case casing
            Case LetterCasing.lower
                Return LCase(str)
            Case LetterCasing.nOCaSing
                Return str
            ' Sentence casing passes the text through unchanged, the same as nOCaSing.
            Case LetterCasing.Sentence
                Return str
            Case LetterCasing.Title
                ' ProperCase capitalizes the first letter of each word and lowers the rest, so
                ' "john SMITH" becomes "John Smith".
                Return StrConv(str, VbStrConv.ProperCase)
            Case LetterCasing.UPPER
                Return UCase(str)
        End Select
    End Function
End Module

Public Class RecordID
    Dim mRecordIDType As RecordIdType
    Dim mValue As Integer
    ''' <summary>
    ''' Free slot for any object to travel with the id; neither constructor sets it.
    ''' </summary>
    Dim mObject As Object
    ''' <summary>
    ''' Leaves type and value at their defaults; AddNew builds entries through this form.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(ByVal type As RecordIdType, ByVal val As Integer)
        mRecordIDType = type
        mValue = val
    End Sub
    Public Property RecordIDType() As RecordIdType
        Get
            Return mRecordIDType
        End Get
        Set(ByVal Value As RecordIdType)
            mRecordIDType = Value
        End Set
    End Property
    Public Property Value() As Integer
        Get
            Return mValue
        End Get
        Set(ByVal Value As Integer)
            mValue = Value
        End Set
    End Property
    Public Property [Object]() As Object
        Get
            Return mObject
        End Get
        Set(ByVal Value As Object)
            mObject = Value
        End Set
    End Property
End Class

Public Class RecordIDs
    Inherits HWSCommon.BindingListAdapter
    Public Overloads Sub Add(ByVal item As RecordID)
        List.Add(item)
    End Sub
    Public Overloads Sub Remove(ByVal item As RecordID)
        List.Remove(item)
    End Sub
    Default Public Overloads Property Item(ByVal index As Integer) As RecordID
        Get
            ' CType throws InvalidCastException if the stored element is not a RecordID.
            Return CType(List(index), RecordID)
        End Get
        Set(ByVal Value As RecordID)
            Me.List(index) = Value
        End Set
    End Property
    ''' <summary>
    ''' Creates a blank RecordID, appends it through the typed Add and hands it back for the caller
    ''' to fill.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim item As New RecordID
        Me.Add(item)
        Return item
    End Function
End Class
