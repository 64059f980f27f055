Imports System.ComponentModel

Namespace Global.GPC.Application.Common

    ''' <summary>
    ''' Where a data object stands against its database row. Several names are kept for one state,
    ''' since the data classes and their DB layers were written against different spellings: a new
    ''' object (the default) is Added, also called Create, NewState or Inserted; a changed one is
    ''' Modified (Update, Updated); one that matches its row is UnModified (Unchanged, Clean,
    ''' Fetched). Saved is a state of its own that no load or save sets: ACIREncounterDBLayer.Save
    ''' rewrites every episode of an encounter that is not Saved after clearing them all.
    ''' </summary>
    Public Enum ObjectState
        Added = 0
        Create = 0
        NewState = 0
        Inserted = 0
        Modified = 1
        Update = 1
        Updated = 1
        Deleted = 2
        UnModified = 3
        Unchanged = 3
        Clean = 3
        Saved = 7
        Fetched = 3
        [ReadOnly] = 4
        Detached = 5
        None = 6
        Undefined = 6
        UnKnown = 6
    End Enum

    ''' <summary>
    ''' The events by which an edited item tells its list to drop it (a new item whose edit was
    ''' cancelled) or that an edit has been completed.
    ''' </summary>
    Public Interface IEditableDataObject
        Event RemoveMe As EventHandler
        Event EditComplete As EventHandler
    End Interface

    ''' <summary>
    ''' A data object that is edited through IEditableObject and keeps its row state.
    ''' </summary>
    Public Interface IHDataObject
        Inherits IEditableDataObject, IEditableObject
        ReadOnly Property IsEditing() As Boolean
        ReadOnly Property IsEditableNew() As Boolean
        ReadOnly Property RowState() As ObjectState
        Sub SetAdded()
        Sub SetDelete()
        Sub SetModified()
        Sub AcceptChanges()
    End Interface

    ''' <summary>
    ''' A data object of the practice program's own tables.
    ''' </summary>
    Public Interface IGPCDataObject
        Inherits IHDataObject
    End Interface

    ''' <summary>
    ''' The list the data objects keep their children in. Items taken out of the list are kept in
    ''' DeletedList until the DB layer has deleted their rows; ListItemChanged is raised when an
    ''' item reports a changed property.
    ''' </summary>
    Public Class HList(Of T)
        Inherits BindingList(Of T)

        Private _DeletedList As New List(Of T)

        Public Event ListItemChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The items removed from the list whose rows are still to be deleted.
        ''' </summary>
        Public ReadOnly Property DeletedList() As List(Of T)
            Get
                Return _DeletedList
            End Get
        End Property

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim item As T = Me.Item(index)
            MyBase.RemoveItem(index)
            _DeletedList.Add(item)
        End Sub

        Protected Overrides Sub OnListChanged(ByVal e As ListChangedEventArgs)
            MyBase.OnListChanged(e)
            If e.ListChangedType = ListChangedType.ItemChanged Then
                RaiseEvent ListItemChanged(Me, e)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' A medical specialty with its code in a coding system.
    ''' </summary>
    Public Interface ISpecialty
        Property ID() As Int32
        Property SpecialtyName() As String
        Property SpecialtyCode() As String
        Property SpecialtyCodeType() As String
    End Interface

    ''' <summary>
    ''' One condition of a search over a table: a column, an SQL comparison operator and a value.
    ''' GetCond gives its SQL text after the given joining word (" and "); a text value is quoted
    ''' with its quotes doubled, a date is written as 'yyyy/MM/dd', Nothing as null.
    ''' </summary>
    Public Class cond
        Private _Field As String
        Private _Operator As String
        Private _Value As Object

        Public Sub New(ByVal field As String, ByVal [operator] As String, ByVal value As Object)
            _Field = field
            _Operator = [operator]
            _Value = value
        End Sub

        Public Function GetCond(ByVal prefix As String) As String
            Dim v As String
            If _Value Is Nothing OrElse IsDBNull(_Value) Then
                v = "null"
            ElseIf TypeOf _Value Is String Then
                v = "'" & CStr(_Value).Replace("'", "''") & "'"
            ElseIf TypeOf _Value Is Date Then
                v = "'" & CDate(_Value).ToString("yyyy\/MM\/dd") & "'"
            ElseIf TypeOf _Value Is Boolean Then
                v = If(CBool(_Value), "1", "0")
            Else
                v = Convert.ToString(_Value, Globalization.CultureInfo.InvariantCulture)
            End If
            Return prefix & _Field & " " & _Operator & " " & v
        End Function
    End Class

    Namespace DALObjects

        ''' <summary>
        ''' The stored fields of one visit of a treatment plan.
        ''' </summary>
        Public Interface Visit
            Property ID() As Integer
            Property TreatmentID() As Integer
            Property VisitNo() As Integer
            Property VisitComment() As String
            Property VisitDue() As Nullable(Of Date)
            Property LastUpdatedByCode() As String
            Property CreatedTimestamp() As Nullable(Of Date)
            Property LastUpdatedTimestamp() As Nullable(Of Date)
        End Interface

    End Namespace

End Namespace
