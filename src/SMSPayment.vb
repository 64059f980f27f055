' Holds one payment record (Smpid, Smpamt, Smpoldcredit, Smpnewcredit, Smpvoucherno, Smppaiddt) as
' a bindable object that tracks dirty state, supports buffered edits and reports missing fields.
' Each setter ignores assignments that change nothing, marks the object dirty and raises its own
' changed event, which then flows into OnPropertyChanged. Between BeginEdit and EndEdit those
' notifications are held back and collapsed into a single "All" notification at EndEdit.
' CancelEdit instead restores the snapshot taken at BeginEdit. Validation runs through the
' IDataErrorInfo members, and IsValidPartial runs it without the Smpnewcredit check.
Option Strict Off
Option Explicit On

Imports HWSCommon

Public Class SMSPayment
   Implements System.ComponentModel.IEditableObject
   Implements System.ComponentModel.IDataErrorInfo
   Implements HWSCommon.IDataObject

#Region "Private Fields"            ' ********************** SMSPayment *********************

   Private _Smpid As Integer = 0
 ''' <summary>
 ''' -1 in the decimal fields and #1/1/1900# in the date field mean "not given". The IDataErrorInfo
 ''' checks test for exactly these values, so a new object stays invalid until they are set.
 ''' </summary>
 Private _Smpamt As Decimal = -1
 Private _Smpoldcredit As Decimal = -1
 Private _Smpnewcredit As Decimal = -1
 Private _Smpvoucherno As String = ""
 Private _Smppaiddt As Date = #1/1/1900#

   Private _IsDirty As Boolean = False
   Private _IsEditing As Boolean = False
   Private _IsEditableDirty As Boolean = False

   ''' <summary>
   ''' The _m fields hold the snapshot taken by BeginEdit and copied back by CancelEdit; outside an
   ''' edit they are not read.
   ''' </summary>
   Private _mSmpid As Integer = 0
 Private _mSmpamt As Decimal = -1
 Private _mSmpoldcredit As Decimal = -1
 Private _mSmpnewcredit As Decimal = -1
 Private _mSmpvoucherno As String = ""
 Private _mSmppaiddt As Date = #1/1/1900#

#End Region

#Region "Events"

 Public Event SmpidChanged As EventHandler
 Public Event SmpamtChanged As EventHandler
 Public Event SmpoldcreditChanged As EventHandler
 Public Event SmpnewcreditChanged As EventHandler
 Public Event SmpvouchernoChanged As EventHandler
 Public Event SmppaiddtChanged As EventHandler

 Public Event RemoveMe As HWSCommon.IDataObject.RemoveMeEventHandler Implements HWSCommon.IDataObject.RemoveMe

 Public Event PropertyChanged As HWSCommon.IDataObject.PropertyChangedEventHandler Implements HWSCommon.IDataObject.PropertyChanged

#End Region

#Region "Properties"

 Property Smpid() As Integer
   Get
     Return _Smpid
   End Get
   Set(ByVal Value As Integer)
     If _Smpid = Value Then Exit Property
     _Smpid = Value
     IsDirty = True
     OnSmpidChanged(EventArgs.Empty)
   End Set
 End Property

 Property Smpamt() As Decimal
   Get
     ' The getter and setter both compare values rounded to two decimals. With 10.00 stored,
     ' assigning 10.004 counts as no change and raises no event. With 5 stored, the same
     ' assignment keeps 10.004 in the field while the getter returns 10.00.
     Return Decimal.Round(_Smpamt, 2)
   End Get
   Set(ByVal Value As Decimal)
     If Decimal.Round(_Smpamt, 2) = Decimal.Round(Value, 2) Then Exit Property
     _Smpamt = Value
     IsDirty = True
     OnSmpamtChanged(EventArgs.Empty)
   End Set
 End Property

 Property Smpoldcredit() As Decimal
   Get
     Return Decimal.Round(_Smpoldcredit, 2)
   End Get
   Set(ByVal Value As Decimal)
     If Decimal.Round(_Smpoldcredit, 2) = Decimal.Round(Value, 2) Then Exit Property
     _Smpoldcredit = Value
     IsDirty = True
     OnSmpoldcreditChanged(EventArgs.Empty)
   End Set
 End Property

 Property Smpnewcredit() As Decimal
   Get
     Return Decimal.Round(_Smpnewcredit, 2)
   End Get
   Set(ByVal Value As Decimal)
     If Decimal.Round(_Smpnewcredit, 2) = Decimal.Round(Value, 2) Then Exit Property
     _Smpnewcredit = Value
     IsDirty = True
     OnSmpnewcreditChanged(EventArgs.Empty)
   End Set
 End Property

 ReadOnly Property smpcrpurchased() As Decimal
   Get
     ' Uses the rounded getters. Smpoldcredit 100 and Smpnewcredit 100 give 0, and any drop in
     ' credit also gives 0; only a positive difference is divided by
     ' SMSConfigClickatell.C_CRPERSMS.
     Dim Result As Decimal = Smpnewcredit() - Smpoldcredit()
     Result = IIf(Result <= 0, 0, Result / SMSConfigClickatell.C_CRPERSMS)   'get number of sms
     Return Result
   End Get
 End Property

 ''' <summary>
 ''' The Boolean comparison is converted to the declared Decimal type because Option Strict is off,
 ''' so True comes back as -1 and False as 0.
 ''' </summary>
 ReadOnly Property Hassmpcrpurchased() As Decimal
   Get
     Return smpcrpurchased() > 0
   End Get
 End Property

 Property Smpvoucherno() As String
   Get
     Return _Smpvoucherno
   End Get
   Set(ByVal NewValue As String)
     ' The value is trimmed first and compared without regard to case. A change that only adds
     ' surrounding spaces or alters letter case leaves the stored value, the dirty flag and the
     ' events untouched.
     NewValue = Trim(NewValue)
     If StrComp(_Smpvoucherno, NewValue, CompareMethod.Text) = 0 Then Exit Property
     _Smpvoucherno = NewValue
     IsDirty = True
     OnSmpvouchernoChanged(EventArgs.Empty)
   End Set
 End Property

 Property Smppaiddt() As Date
   Get
     Return _Smppaiddt
   End Get
   Set(ByVal Value As Date)
     If _Smppaiddt = Value Then Exit Property
     _Smppaiddt = Value
     IsDirty = True
     OnSmppaiddtChanged(EventArgs.Empty)
   End Set
 End Property


 ''' <summary>
 ''' Every field setter sets this flag, and nothing in this class clears it; it is reset from
 ''' outside by the data layer or the collections. CancelEdit does not touch it.
 ''' </summary>
 Public Property IsDirty() As Boolean Implements HWSCommon.IDataObject.IsDirty
   Get
     Return _IsDirty
   End Get
   Set(ByVal Value As Boolean)
     _IsDirty = Value
   End Set
 End Property

 Public Property IsEditing() As Boolean Implements HWSCommon.IDataObject.IsEditing
   Get
     Return _IsEditing
   End Get
   Set(ByVal Value As Boolean)
     _IsEditing = Value
   End Set
 End Property

 Public Property IsEditableDirty() As Boolean Implements HWSCommon.IDataObject.IsEditableDirty
   Get
     Return _IsEditableDirty
   End Get
   Set(ByVal Value As Boolean)
     _IsEditableDirty = Value
   End Set
 End Property

 ''' <summary>
 ''' An Smpid of 0 or below means the record has not been stored yet; the data layer uses this to
 ''' choose an insert over an update.
 ''' </summary>
 Public ReadOnly Property IsNew() As Boolean Implements HWSCommon.IDataObject.IsNew
   Get
     Return Smpid <= 0
   End Get
 End Property

#End Region

#Region "Event Methods"
 Protected Overridable Sub OnSmpidChanged(ByVal e As EventArgs)
   RaiseEvent SmpidChanged(Me, e)
   OnPropertyChanged(New ComponentModel.PropertyChangedEventArgs("Smpid"))
 End Sub

 Protected Overridable Sub OnSmpamtChanged(ByVal e As EventArgs)
   RaiseEvent SmpamtChanged(Me, e)
   OnPropertyChanged(New ComponentModel.PropertyChangedEventArgs("Smpamt"))
 End Sub

 Protected Overridable Sub OnSmpoldcreditChanged(ByVal e As EventArgs)
   RaiseEvent SmpoldcreditChanged(Me, e)
   OnPropertyChanged(New ComponentModel.PropertyChangedEventArgs("Smpoldcredit"))
 End Sub

 Protected Overridable Sub OnSmpnewcreditChanged(ByVal e As EventArgs)
   RaiseEvent SmpnewcreditChanged(Me, e)
   OnPropertyChanged(New ComponentModel.PropertyChangedEventArgs("Smpnewcredit"))
 End Sub

 Protected Overridable Sub OnSmpvouchernoChanged(ByVal e As EventArgs)
   RaiseEvent SmpvouchernoChanged(Me, e)
   OnPropertyChanged(New ComponentModel.PropertyChangedEventArgs("Smpvoucherno"))
 End Sub

 Protected Overridable Sub OnSmppaiddtChanged(ByVal e As EventArgs)
   RaiseEvent SmppaiddtChanged(Me, e)
   OnPropertyChanged(New ComponentModel.PropertyChangedEventArgs("Smppaiddt"))
 End Sub

 Protected Sub OnRemoveMe(ByVal e As EventArgs)
   RaiseEvent RemoveMe(Me, e)
 End Sub

 ''' <summary>
 ''' While editing, the notification is dropped and only IsEditableDirty is recorded, so bound
 ''' listeners see one change at EndEdit rather than one per field. The per-field events are still
 ''' raised immediately by the callers.
 ''' </summary>
 Protected Overridable Sub OnPropertyChanged(ByVal e As ComponentModel.PropertyChangedEventArgs)
   If Me.IsEditing = True Then
     Me.IsEditableDirty = True
   Else
     RaiseEvent PropertyChanged(Me, e)
   End If
 End Sub
#End Region

#Region "Interface Implementations"

#Region "IEditableObject"

 Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
   ' A second BeginEdit is ignored so the first snapshot survives for CancelEdit.
   If Me.IsEditing Then Return
   Me.IsEditing = True
   _mSmpid = _Smpid
   _mSmpamt = _Smpamt
   _mSmpoldcredit = _Smpoldcredit
   _mSmpnewcredit = _Smpnewcredit
   _mSmpvoucherno = _Smpvoucherno
   _mSmppaiddt = _Smppaiddt
 End Sub

 Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
   If Not IsEditing Then Exit Sub
   Me.IsEditing = False
   Me.IsEditableDirty = False
   ' Fields are restored directly rather than through the setters, so no change events fire and
   ' IsDirty keeps whatever the setters set during the edit.
   _Smpid = _mSmpid
   _Smpamt = _mSmpamt
   _Smpoldcredit = _mSmpoldcredit
   _Smpnewcredit = _mSmpnewcredit
   _Smpvoucherno = _mSmpvoucherno
   _Smppaiddt = _mSmppaiddt
   ' A record that is still new after the rollback asks its owner through RemoveMe to drop it, for
   ' example one created by AddNew and then cancelled.
   If Me.IsNew Then OnRemoveMe(EventArgs.Empty)
 End Sub

 Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
   If Not IsEditing Then Exit Sub
   Me.IsEditing = False
   'only raise when something changed after begin edit
   If Me.IsEditableDirty Then OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
   Me.IsEditableDirty = False
 End Sub

 ''' <summary>
 ''' True only inside IsValidPartial; Error and Item read it to leave out the Smpnewcredit check.
 ''' </summary>
 Private skipCreditCheck As Boolean
 ''' <summary>
 ''' Validates every field except Smpnewcredit. The Finally resets the flag even if Error throws,
 ''' and any exception counts as valid.
 ''' </summary>
 Public Function IsValidPartial() As Boolean
   Try
     skipCreditCheck = True
     Return IsBlank(Me.Error)
   Catch ex As Exception
     Return True
   Finally
     skipCreditCheck = False
   End Try
 End Function
#End Region

#Region "IDataErrorInfo"
 Public ReadOnly Property [Error]() As String Implements System.ComponentModel.IDataErrorInfo.Error
   Get
     ' Returns the first message found, in the order Smpamt, Smpnewcredit, Smpvoucherno,
     ' Smppaiddt, and Nothing when all pass. Item never returns Nothing, so the Length checks
     ' cannot hit a null.
     Dim Result As String

     Result = Item("Smpamt")

     If Result.Length > 0 Then
       Return Result
     End If
     If Not skipCreditCheck Then
       Result = Item("Smpnewcredit")
       If Result.Length > 0 Then
         Return Result
       End If
     End If
     Result = Item("Smpvoucherno")
     If Result.Length > 0 Then
       Return Result
     End If
     Result = Item("Smppaiddt")
     If Result.Length > 0 Then
       Return Result
     End If

     Return Nothing
   End Get
 End Property

 Default Public ReadOnly Property Item(ByVal columnName As String) As String Implements System.ComponentModel.IDataErrorInfo.Item
   Get
     ' Unknown column names fall through the Select and get an empty string, meaning no error for
     ' that column.
     Dim Result As String = Nothing
     Select Case columnName
       Case "Smpamt"
         ' The comparison uses the rounded getter, so a stored -1.001 also counts as not given.
         If Smpamt = -1 Then
           Result = "Smpamt must be given"
         End If

       Case "Smpnewcredit"
         If Not skipCreditCheck Then
           If Smpnewcredit = -1 Then
             Result = "Smpnewcredit must be given"
           End If
         End If

       Case "Smpvoucherno"
         If IsBlank(Smpvoucherno) Then
           Result = "Smpvoucherno must be given"
         End If

       Case "Smppaiddt"
         If Smppaiddt = #1/1/1900# Then
           Result = "Smppaiddt must be given"
         End If

     End Select

     ' Normalises the result to "" so callers can read Length without a null check.
     If Result Is Nothing OrElse Result = "" Then Result = ""
     Return Result
   End Get
 End Property
#End Region

#End Region

End Class
