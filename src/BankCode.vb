Imports System
Imports System.ComponentModel

''' <summary>
''' One bank account row for binding. IEditableObject buffers grid edits so they can be undone, and
''' IDataErrorInfo reports empty required fields.
''' </summary>
Public Class BankCode
    Implements IEditableObject, IDataErrorInfo


    ' Event for when the item wants to remove itself from the collection
    Public Event RemoveMe As EventHandler

    ' member to store the ID of the Instance
    Private _id As Integer = -1
    ' member to store the Code of the Instance
    Private _code As String = ""
    ' member to store the bankName of the Instance
    Private _bankname As String = ""
    ' member to store the bankAccName of the Instance
    Private _bankaccname As String = ""
    ' member to store the bankBSB of the Instance
    Private _bankbsb As String = ""
    ' member to store the bankACCNo of the Instance
    Private _bankaccno As String = ""
    ' member to store the isdel of the Instance
    Private _isdel As Boolean = False

    ' Members used for Editing Support
    ' m was chosen  as it is easy to relate the member to the item it represents
    Private _mcode As String
    Private _mid As Integer
    Private _mbankname As String
    Private _mbankaccname As String
    Private _mbankbsb As String
    Private _mbankaccno As String
    Private _misdel As Boolean
    ' and member to store the un-edited DirtyFlag in case of cancel edit
    Private _misdirty As Boolean
    Private _isdirty As Boolean
    ''' <summary>
    ''' True between BeginEdit and EndEdit or CancelEdit. While it is set, PropertyChanged is held
    ''' back.
    ''' </summary>
    Private _isediting As Boolean
    ''' <summary>
    ''' Records that a property changed during an edit, so EndEdit raises a single notification for
    ''' the whole row.
    ''' </summary>
    Private _iseditabledirty As Boolean
    Private _staffcol As StaffCollection ' this is the 1:M

#Region " Events Code "

    ' Events code 
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
    Public Event IDChanged As EventHandler
    Public Event CodeChanged As EventHandler
    Public Event BankNameChanged As EventHandler
    Public Event BankAccNameChanged As EventHandler
    Public Event BankBSBChanged As EventHandler
    Public Event BankAccNoChanged As EventHandler
    Public Event IsDelChanged As EventHandler

#End Region

    ' each object used to have its own database creation, closure, etc but was moved because
    ' that behaviour doesn't scale to an n-tier design and I wanted access to the db in the 
    ' DbLayer object / facade.

#Region " Public Properties And Validation Code "

    Public Property StaffCol() As StaffCollection
        Get
            Return _staffcol
        End Get
        Set(ByVal Value As StaffCollection)
            _staffcol = Value
        End Set
    End Property

    Private Property IsEditing() As Boolean
        Get
            Return _isediting
        End Get
        Set(ByVal Value As Boolean)
            _isediting = Value
        End Set
    End Property

    Private Property IsEditableDirty() As Boolean
        Get
            Return _iseditabledirty
        End Get
        Set(ByVal Value As Boolean)
            _iseditabledirty = Value
        End Set
    End Property

    Public ReadOnly Property IsNew() As Boolean
        Get
            ' The field starts at -1, so an object stays new until an insert assigns it a positive
            ' ID. An ID of 0 also counts as new.
            Return (Me.ID <= 0)
        End Get
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return _isdirty
        End Get
    End Property

    ''' <summary>
    ''' The assigned value is ignored, so any assignment, even False, marks the object dirty. Only
    ''' ClearDirty resets it.
    ''' </summary>
    Private WriteOnly Property SetDirty() As Boolean
        Set(ByVal Value As Boolean)
            _isdirty = True
        End Set
    End Property

    Public Sub ClearDirty()
        _isdirty = False
    End Sub

    Public Property Code() As String
        Get
            Return _code
        End Get
        Set(ByVal Value As String)
            ' trimming is always a good idea to save space and prevent REALLY hard to find duplicates
            Value = Trim(Value)
            ' The comparison ignores case, so changing "abc" to "ABC" is not stored, does not mark
            ' the object dirty and raises no event.
            If StrComp(Me._code, Value, CompareMethod.Text) <> 0 Then
                Me._code = Value
                SetDirty = True
                OnCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            ' Setting the ID marks the object dirty too, so loaders and inserts call ClearDirty
            ' after assigning it.
            If Me._id <> Value Then
                Me._id = Value
                SetDirty = True
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property BankName() As String
        Get
            Return _bankname
        End Get
        Set(ByVal Value As String)
            Value = Trim(Value)
            If StrComp(Me._bankname, Value, CompareMethod.Text) <> 0 Then
                Me._bankname = Value
                SetDirty = True
                OnBankNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property BankAccName() As String
        Get
            Return _bankaccname
        End Get
        Set(ByVal Value As String)
            Value = Trim(Value)
            If StrComp(Me._bankaccname, Value, CompareMethod.Text) <> 0 Then
                Me._bankaccname = Value
                SetDirty = True
                OnBankAccNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property BankACCNo() As String
        Get
            Return _bankaccno
        End Get
        Set(ByVal Value As String)
            Value = Trim(Value)
            If StrComp(Me._bankaccno, Value, CompareMethod.Text) <> 0 Then
                Me._bankaccno = Value
                SetDirty = True
                OnBankAccNoChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property BankBSB() As String
        Get
            Return _bankbsb
        End Get
        Set(ByVal Value As String)
            Value = Trim(Value)
            If StrComp(Me._bankbsb, Value, CompareMethod.Text) <> 0 Then
                Me._bankbsb = Value
                SetDirty = True
                OnBankBSBChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property IsDel() As Boolean
        Get
            Return _isdel
        End Get
        Set(ByVal Value As Boolean)
            If Me._isdel <> Value Then
                Me._isdel = Value
                SetDirty = True
                OnIsDelChanged(EventArgs.Empty)
            End If
        End Set
    End Property

#End Region

    ' Interface implementations. 

#Region " Implementation of IEditableObject "

    ' explicit interface implementation for IEditableObject
    Public Sub BeginEdit() Implements IEditableObject.BeginEdit
        ' Repeated BeginEdit calls are ignored, so the snapshot always holds the values from the
        ' first call of the edit.
        If Not IsEditing Then
            ' Save values in case of cancellation.
            IsEditing = True
            Me._mid = Me._id
            Me._mcode = Me._code
            Me._mbankname = Me._bankname
            Me._mbankaccno = Me._bankaccno
            Me._mbankaccname = Me._bankaccname
            Me._mbankbsb = Me._bankbsb
            Me._misdel = Me._isdel
            Me._misdirty = Me._isdirty
        End If
    End Sub

    Public Sub CancelEdit() Implements IEditableObject.CancelEdit
        If IsEditing Then
            ' Restore values in case of cancellation.
            ' note that event is not raised when cancelling edit
            ' this should not matter as the whole object is thrown away
            IsEditing = False
            ' Fields are restored directly rather than through the setters, so no change events
            ' fire on cancel.
            Me._id = Me._mid
            Me._code = Me._mcode
            Me._bankname = Me._mbankname
            Me._bankaccno = Me._mbankaccno
            Me._bankaccname = Me._mbankaccname
            Me._bankbsb = Me._mbankbsb
            Me._isdel = Me._misdel
            Me._isdirty = Me._misdirty
            IsEditableDirty = False
            ' A cancelled new row raises RemoveMe so the owning collection drops the row that
            ' AddNew created.
            If (IsNew) Then
                OnRemoveMe(EventArgs.Empty)
            End If
        End If
    End Sub

    Public Sub EndEdit() Implements IEditableObject.EndEdit
        If IsEditing Then
            IsEditing = False
            ' Raise the propertychanged event for all properties if dirty
            If IsEditableDirty Then
                ' "All" stands for every property, so one notification replaces the ones held back
                ' during the edit.
                OnPropertyChanged(New PropertyChangedEventArgs("All"))
            End If
            ' Reset so the next edit starts with no pending notification.
            IsEditableDirty = False
        End If
    End Sub

    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

#End Region

#Region " Event Handlers for Nested/Property Level Events "

    Protected Overridable Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        ' During an edit only the flag is set. EndEdit raises the notification later.
        If Not IsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        Else
            IsEditableDirty = True
        End If
    End Sub

    ''' <summary>
    ''' The specific event fires at once, even during an edit. Only PropertyChanged is deferred.
    ''' </summary>
    Protected Overridable Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChanged(New PropertyChangedEventArgs("ID"))
    End Sub

    Protected Overridable Sub OnCodeChanged(ByVal e As EventArgs)
        RaiseEvent CodeChanged(Me, e)
        OnPropertyChanged(New PropertyChangedEventArgs("Code"))
    End Sub

    Protected Overridable Sub OnBankNameChanged(ByVal e As EventArgs)
        RaiseEvent BankNameChanged(Me, e)
        OnPropertyChanged(New PropertyChangedEventArgs("BankName"))
    End Sub

    Protected Overridable Sub OnBankAccNameChanged(ByVal e As EventArgs)
        RaiseEvent BankAccNameChanged(Me, e)
        OnPropertyChanged(New PropertyChangedEventArgs("BankAccName"))
    End Sub

    Protected Overridable Sub OnBankAccNoChanged(ByVal e As EventArgs)
        RaiseEvent BankAccNoChanged(Me, e)
        OnPropertyChanged(New PropertyChangedEventArgs("BankAccNo"))
    End Sub

    Protected Overridable Sub OnBankBSBChanged(ByVal e As EventArgs)
        RaiseEvent BankBSBChanged(Me, e)
        OnPropertyChanged(New PropertyChangedEventArgs("BankBSB"))
    End Sub

    Protected Overridable Sub OnIsDelChanged(ByVal e As EventArgs)
        RaiseEvent IsDelChanged(Me, e)
        OnPropertyChanged(New PropertyChangedEventArgs("IsDel"))
    End Sub


#End Region

#Region " Implementation of IDataErrorInfo "

    ''' <summary>
    ''' Returns "" for a valid field or an unknown column name. ID and IsDel never report an error.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal columnName As String) As String Implements IDataErrorInfo.Item
        Get
            Dim error_string As String
            Select Case columnName

                Case "BankAccName"
                    If BankAccName = "" Then
                        error_string = "Account Name must be given"
                    End If

                Case "BankAccNo"
                    If BankACCNo = "" Then
                        error_string = "Account No must be given"
                    End If

                Case "BankBSB"
                    If BankBSB = "" Then
                        error_string = "BSB No must be given"
                    End If

                Case "BankName"
                    If BankName = "" Then
                        error_string = "Bank Name must be given"
                    End If

                Case "Code"
                    If Code = "" Then
                        error_string = "Bank Code must be given"
                    End If

            End Select
            ' When no case matched or the field was filled, the variable is still Nothing, so it
            ' is normalised to "".
            If error_string Is Nothing Then
                error_string = ""
            End If
            Return error_string
        End Get
    End Property

    ''' <summary>
    ''' Fields are checked in a fixed order and only the first failure is returned. VB treats
    ''' Nothing as equal to "", so callers comparing the result with "" see no error.
    ''' </summary>
    Public ReadOnly Property [Error]() As String Implements IDataErrorInfo.Error
        Get
            Dim result As String

            result = Item("BankAccName")
            If result.Length > 0 Then Return result

            result = Item("BankAccNo")
            If result.Length > 0 Then Return result

            result = Item("BankBSB")
            If result.Length > 0 Then Return result

            result = Item("BankName")
            If result.Length > 0 Then Return result

            result = Item("Code")
            If result.Length > 0 Then Return result

            ' return null if no errors
            Return Nothing
        End Get
    End Property

#End Region

End Class
