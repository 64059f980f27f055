' Turns a stored column value into display text using a table of pairs registered with AddItem.
' Two parallel lists hold the pairs aligned by index, and GetText looks up the trimmed column
' value among the stored values and returns the matching text. A null record, null column or
' unknown value gives "".
Imports GPC.SMShared
Imports HWSCommon

Public Class ReplaceStringMerger
    Implements IComplexFieldMerger

    Private mDBValues As ArrayList = New ArrayList
    Private mStringValues As ArrayList = New ArrayList
    Private mColName As String


    Sub New(ByVal colName As String)
        ' The record column whose value is looked up.
        mColName = colName
    End Sub

    ''' <summary>
    ''' Both lists grow together, so index i in one always pairs with index i in the other. If a
    ''' stored value is added twice, the first pair wins, because IndexOf returns the first match.
    ''' </summary>
    Public Sub AddItem(ByVal db As String, ByVal val As String)
        mDBValues.Add(db)
        mStringValues.Add(val)
    End Sub

    Public Function GetText(ByVal rec As Object, ByRef isRtf As Boolean, Optional ByVal merger As IFieldMerger = Nothing, Optional ByVal field As TemplateField = Nothing) As String Implements IComplexFieldMerger.GetText
        Dim i As Integer
        Dim strText As String

        strText = ""
        isRtf = False

        If Not rec Is Nothing Then
            If Not rec.IsNull(mColName) Then

                ' The value is trimmed but compared case-sensitively. After AddItem("M", "Male"),
                ' the value " M " gives "Male", while "m" gives "".
                i = mDBValues.IndexOf(Trim(rec.Item(mColName).ToString))

                If (i >= 0 AndAlso i < mStringValues.Count) Then
                    Return mStringValues.Item(i)
                End If

            End If
        End If

        Return ""
    End Function
End Class
