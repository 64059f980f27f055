' Holds one PCode, Suburb and State record with its ID and two change-tracking flags. Each
' property setter compares the new value with the old one and, only on a real change, stores it,
' raises that property's own event followed by PropertyChanged with the property name, then marks
' the record dirty. The Friend and Protected Friend methods let other code in the assembly set the
' ID and turn the new and dirty flags on or off.
Option Compare Text

Public Class Code


    Private mvarIsNew As Boolean = True
    Private mvarIsDirty As Boolean = False
    Private mvarPCode As String
    Private mvarSuburb As String
    Private mvarState As String
    ''' <summary>
    ''' -1 marks a record built with the parameterless constructor; the ID overload stores the given
    ''' value and clears the new flag.
    ''' </summary>
    Private mvarID As Integer = -1

    Public Sub New()
        mvarIsNew = True
        mvarIsDirty = False
    End Sub

    Public Sub New(ByVal id As Integer)
        mvarIsNew = False
        mvarID = id
        mvarIsDirty = False
    End Sub

    Public ReadOnly Property ID() As Integer
        Get
            Return mvarID
        End Get
    End Property
    Public Property PCode() As String
        Get
            Return mvarPCode
        End Get
        Set(ByVal value As String)
            ' StrComp follows Option Compare Text here and treats Nothing as an empty string, so
            ' changing "abc" to "ABC", or Nothing to "", counts as no change: no event fires and
            ' the dirty flag is left as it was.
            If StrComp(value, PCode) <> 0 Then
                mvarPCode = value
                Me.OnPCodeChanged(New EventArgs)
                ' The dirty flag is set after the events, so handlers still see isDirty as False
                ' for this change.
                mvarIsDirty = True
            End If


        End Set
    End Property
    Public Property Suburb() As String
        Get
            Return mvarSuburb
        End Get
        Set(ByVal value As String)
            If StrComp(value, Suburb) <> 0 Then
                mvarSuburb = value
                Me.OnSuburbChanged(New EventArgs)
                mvarIsDirty = True
            End If

        End Set
    End Property
    Public Property State() As String
        Get
            Return mvarState
        End Get
        Set(ByVal value As String)
            If StrComp(value, State) <> 0 Then
                mvarState = value
                Me.OnStateChanged(New EventArgs)
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public ReadOnly Property IsNew() As Boolean
        Get
            Return Me.mvarIsNew
        End Get
    End Property


    Public ReadOnly Property isDirty() As Boolean
        Get
            Return Me.mvarIsDirty
        End Get
    End Property
    Friend Sub setId(ByVal id As Integer)
        Me.mvarID = id

    End Sub

    ''' <summary>
    ''' Writes the fields directly, so no change events are raised and the dirty flag is left as it
    ''' was.
    ''' </summary>
    Public Sub clear()
        mvarPCode = ""

        mvarSuburb = ""

        mvarState = ""

    End Sub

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

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
    Public Event PCodeChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event SuburbChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event StateChanged(ByVal sender As Object, ByVal e As EventArgs)


    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)

    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyname As String)
        Me.OnPropertyChanged(New ComponentModel.PropertyChangedEventArgs(propertyname))


    End Sub
    Protected Sub OnPCodeChanged(ByVal e As EventArgs)
        RaiseEvent PCodeChanged(Me, e)
        OnPropertyChangedMethod("PCode")
    End Sub

    Protected Sub OnStateChanged(ByVal e As EventArgs)
        RaiseEvent StateChanged(Me, e)
        OnPropertyChangedMethod("State")
    End Sub

    Protected Sub OnSuburbChanged(ByVal e As EventArgs)
        RaiseEvent SuburbChanged(Me, e)
        OnPropertyChangedMethod("Suburb")
    End Sub
End Class
