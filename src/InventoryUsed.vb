' Holds one inventory-used record that ties an InvID to an AppID, with a quantity, a used-by code
' and comments. Each setter ignores a value equal to the current one. Otherwise it stores the
' value, raises that property's own event and then PropertyChanged with the property name, and
' marks the object dirty. The new and dirty flags are set by the constructors, the setters and the
' Friend helpers. getSearchableObject hands search code an InventoryUsedDBLayer that describes the
' record's table.
Option Strict On
Option Explicit On


Imports SearchObject
Imports HWSCommon.ErrorHandler
Imports HWSCommon.Constants
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports HWSCommon

Public Class InventoryUsed
    Implements SearchObject.ISearchableObjectProvider

    Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
    Event InvIDChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Event AppIDChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Event QtyChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Event UsedByCodeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Event CommentsChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' ID, InvID and AppID start at -1 until the three-argument constructor, setID or the setters
    ''' supply values, while Qty starts at 1.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarInvID As Integer = -1
    Private mvarAppID As Integer = -1
    Private mvarQty As Integer = 1
    Private mvarUsedByCode As String
    Private mvarComments As String
    ''' <summary>
    ''' The flag is True after the parameterless constructor and False after the three-argument one.
    ''' The dirty flag starts False either way.
    ''' </summary>
    Private mvarIsNew As Boolean = True

    Private mvarIsDirty As Boolean = False

    Public Sub New()
        mvarIsNew = True
        mvarIsDirty = False
    End Sub


    ''' <summary>
    ''' Builds an object for an existing row that is neither new nor dirty. Qty stays 1 and the
    ''' strings stay Nothing until they are set.
    ''' </summary>
    Public Sub New(ByVal id As Integer, ByVal InvID As Integer, ByVal AppID As Integer)
        mvarID = id
        mvarInvID = InvID
        mvarAppID = AppID
        mvarIsNew = False
        mvarIsDirty = False

    End Sub


    Public ReadOnly Property ID() As Integer
        Get
            Return mvarID
        End Get
    End Property

    Public Property InvID() As Integer
        Get
            Return mvarInvID
        End Get
        Set(ByVal Value As Integer)
            ' Comparing with the current value means assigning the same number raises no events
            ' and leaves the dirty flag unchanged. The flag is set after the events, so handlers
            ' still see its old value.
            If Value <> InvID Then
                mvarInvID = Value
                OnInvIDChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property


    Public Property AppID() As Integer
        Get
            Return mvarAppID
        End Get
        Set(ByVal Value As Integer)
            If Value <> AppID Then
                mvarAppID = Value
                OnAppIDChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property Qty() As Integer
        Get
            Return mvarQty
        End Get
        Set(ByVal Value As Integer)
            If Value <> Qty Then
                mvarQty = Value
                OnQtyChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property


    Public Property UsedByCode() As String
        Get
            Return mvarUsedByCode
        End Get
        Set(ByVal Value As String)

            ' A Text comparison ignores case, so changing "abc" to "ABC" is skipped and the old
            ' casing is kept. StrComp treats Nothing as an empty string, so Nothing and "" count
            ' as equal.
            If StrComp(Value, UsedByCode, CompareMethod.Text) <> 0 Then
                mvarUsedByCode = Value
                OnUsedByCodeChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property


    Public Property Comments() As String
        Get
            Return mvarComments
        End Get
        Set(ByVal Value As String)

            ' Unlike UsedByCode, this uses a Binary comparison, so a change in case alone counts
            ' as a change and marks the object dirty.
            If StrComp(Value, Comments, CompareMethod.Binary) <> 0 Then
                mvarComments = Value
                OnCommentsChanged(New System.EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Wraps the property name in the event args so each On...Changed method can raise
    ''' PropertyChanged in one call.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyname As String)
        onPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyname))
    End Sub


    Protected Sub OnInvIDChanged(ByVal e As System.EventArgs)
        RaiseEvent InvIDChanged(Me, e)
        ' The specific event fires first, then the generic PropertyChanged, whose signature
        ' matches InventoryUsedCollection.PropertyChanged.
        OnPropertyChangedMethod("InvID")
    End Sub

    Protected Sub OnAppIDChanged(ByVal e As System.EventArgs)
        RaiseEvent AppIDChanged(Me, e)
        OnPropertyChangedMethod("AppID")
    End Sub

    Protected Sub OnQtyChanged(ByVal e As System.EventArgs)
        RaiseEvent QtyChanged(Me, e)
        OnPropertyChangedMethod("Qty")
    End Sub

    Protected Sub OnUsedByCodeChanged(ByVal e As System.EventArgs)
        RaiseEvent UsedByCodeChanged(Me, e)
        OnPropertyChangedMethod("UsedByCode")
    End Sub

    Protected Sub OnCommentsChanged(ByVal e As System.EventArgs)
        RaiseEvent CommentsChanged(Me, e)
        OnPropertyChangedMethod("Comments")
    End Sub

    Public Sub setID(ByVal id As Integer)
        'this is used by the DB layer to set the ID ofthe object
        'the consumer should never call this
        mvarID = id
    End Sub

    ''' <summary>
    ''' These flags have no public getter here. Besides the constructors and setters, only these
    ''' Friend helpers change them.
    ''' </summary>
    Protected Friend Sub makeDirty()
        mvarIsDirty = True
    End Sub

    Protected Friend Sub makeNew()
        mvarIsNew = True
    End Sub

    Protected Friend Sub clearNew()
        mvarIsNew = False
    End Sub

    Protected Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub




    Public Function getSearchableObject(ByVal typ As Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        ' Answers for this type or any subclass of it. Any other Type gives Nothing, so callers
        ' must check the result.
        If typ.Equals(Me.GetType) Or typ.IsSubclassOf(Me.GetType) Then
            Return New InventoryUsedDBLayer()
        Else
            Return Nothing
        End If
    End Function
End Class
