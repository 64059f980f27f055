' Supplies letter-merge values for an addressee held as an AddBook object rather than a data row.
' GetData takes the AddBook from the passed record IDs, or asks for one through OnFindID, and
' stores it in MyRecObj. GetFieldString then reads template fields from that object by property
' name through reflection. The result is cached behind DataRetrieved, so reset must run before the
' merger can serve a different addressee.
Imports HWSCommon
Imports GPC.HIC.Interfaces
Imports System.Reflection
Public Class AddresseeMerger
    Inherits BaseMerger
    Private _AddresseeRecord As AddBook
    Private Property AddresseeRecord() As AddBook
        Get
            Return _AddresseeRecord
        End Get
        Set(ByVal value As AddBook)
            _AddresseeRecord = value
        End Set
    End Property

    Private mData As DataTable

    Public Sub New(ByVal fp As IFieldProvider)
        MyBase.New(fp)
        Me.Name = "ADDRESSEE"
    End Sub

    ''' <summary>
    ''' Clears the cached addressee and the retrieved flag so the next GetData call selects a record
    ''' again.
    ''' </summary>
    Public Sub reset()
        mData = Nothing
        Me.AddresseeRecord = Nothing
        MyRecObj = Nothing
        DataRetrieved = False
    End Sub

    Protected Overrides Property DataRetrieved() As Boolean
        Get
            Return mDataRetrieved
        End Get
        Set(ByVal Value As Boolean)
            mDataRetrieved = Value
        End Set
    End Property

    Private Sub fetchRecord()

    End Sub

    Protected Overrides Sub GetData(ByVal recids As RecordIDs, ByVal IsSuppress As Boolean)
        If Not DataRetrieved Then

            'look for Addressee
            For Each rid As RecordID In recids
                ' A ReferralAddress entry ends the search and wins; an AddressId entry is kept but
                ' can be replaced by a later entry of either type.
                If rid.RecordIDType = RecordIdType.AddressId Then
                    Me.AddresseeRecord = CType(rid.Object, AddBook)
                End If
                If rid.RecordIDType = RecordIdType.ReferralAddress Then
                    Me.AddresseeRecord = CType(rid.Object, AddBook)
                    Exit For
                End If
            Next rid

            ' With neither ID present, OnFindID is asked to fill a returndata; if its Data stays
            ' Nothing, MyRecObj is not assigned.
            If Me.AddresseeRecord Is Nothing Then
                Dim rt As New returndata
                OnFindID(rt)
                If Not rt.Data Is Nothing Then
                    Me.AddresseeRecord = CType(rt.Data, AddBook)
                    MyRecObj = AddresseeRecord

                End If
            Else
                MyRecObj = AddresseeRecord
            End If

        End If
        ' Set even when no addressee was found, so later calls skip the lookup until reset.
        mDataRetrieved = True
    End Sub
    Public Overrides Function GetFieldString(ByVal tef As TemplateField) As String
        ' A blank ObjFieldName or no record gives an empty string, while an unknown property name
        ' or a Nothing value falls through to Nothing.
        If Trim(tef.ObjFieldName) <> "" AndAlso Not MyRecObj Is Nothing Then
            Dim a As PropertyInfo = GetType(AddBook).GetProperty(tef.ObjFieldName)
            If Not a Is Nothing Then
                Dim b As Object = a.GetValue(MyRecObj, Nothing)
                If Not b Is Nothing Then
                    ' The three date types need a value that CType can convert to Date; the
                    ' default Date counts as empty and also falls through to Nothing. The escaped
                    ' slashes in the short format stay literal in every culture, giving
                    ' day/month/year.
                    If tef.DataType = FieldDataType.DateShort Then
                        Dim d As Date = CType(b, Date)
                        If d <> Nothing Then
                            Return d.ToString("dd\/MM\/yyyy")
                        End If
                    ElseIf tef.DataType = FieldDataType.DateLong Then
                        Dim d As Date = CType(b, Date)
                        If d <> Nothing Then
                            Return d.ToString("ddd',' MMMM dd yyyy")
                        End If
                    ElseIf tef.DataType = FieldDataType.Time Then
                        Dim d As Date = CType(b, Date)
                        If d <> Nothing Then
                            Return d.ToString("HH:mm")
                        End If
                    Else
                        Return b.ToString()
                    End If

                End If
            End If

        Else
            Return ""
        End If
        Return Nothing
    End Function

    Protected Overrides Property HasData() As Boolean
        Get
            If MyRec Is Nothing AndAlso MyRecObj Is Nothing Then Return False
            Return True
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

End Class
