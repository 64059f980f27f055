' Holds one management-fee row, pairing a service with its fee percent, for data binding. It
' implements IEditableObject so a grid can begin, cancel and commit edits. Each property setter
' marks the object dirty only when the value actually changes, then raises its own change event
' followed by PropertyChanged. Setting ServiceCode looks the code up through ServiceDetailDBLayer
' and copies that service's description and ID into the object, so code, name and ID stay
' consistent. BeginEdit snapshots the fields, CancelEdit restores them or asks the owner to drop a
' never-committed new row, and EndEdit raises a single "All" PropertyChanged if anything changed.
Imports System.ComponentModel
Public Class ManagementFees
	Implements IEditableObject

	Private mvarID As Int32
	Private mvarServiceID As Integer
	Private mvarManagementFeePercent As Decimal
	Private mvarServiceName As String
	Private mvarIsDirty As Boolean
	''' <summary>
	''' New instances start as new; the data layer calls clearNew after loading or saving, so Save
	''' switches from insert to update for that item.
	''' </summary>
	Private mvarIsNew As Boolean = True
	Private mvarServiceCode As String
	''' <summary>
	''' Counts accepted ServiceCode changes; a blank code raises the "cannot be blank" error only
	''' once this exceeds one, that is after at least two successful code changes.
	''' </summary>
	Dim _changeCt As Integer = 0
    ''' <summary>
    ''' Set by OnServiceCodeChanged from the lookup result and read in the ServiceCode setter's
    ''' error path.
    ''' </summary>
    Private _ServiceItemExist As Boolean = False

	Public Property ID() As Int32
		Get
			ID = mvarID
		End Get
		Set(ByVal Value As Int32)
			If mvarID <> Value Then
				mvarID = Value
                mvarIsDirty = True
                ' mIsEditableDirty is separate from mvarIsDirty: it tracks changes within the
                ' current edit session and is reset by BeginEdit and EndEdit, while mvarIsDirty
                ' persists until clearDirty.
                mIsEditableDirty = True
                OnIDChanged(EventArgs.Empty)
            End If
		End Set
	End Property

	Public Property ServiceID() As Integer
		Get
			ServiceID = mvarServiceID
		End Get
		Set(ByVal Value As Integer)
			If mvarServiceID <> Value Then
				mvarServiceID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnServiceIDChanged(EventArgs.Empty)
            End If
		End Set
	End Property

	Public Property ManagementFeePercent() As Decimal
		Get
            ' The getter rounds to two decimals but the field keeps full precision, so the
            ' setter's comparison and SaveState use the unrounded value; for example 12.345 reads
            ' back as 12.34 under Decimal.Round's default round-half-to-even.
            ManagementFeePercent = Decimal.Round(mvarManagementFeePercent, 2)
        End Get
		Set(ByVal Value As Decimal)
			If mvarManagementFeePercent <> Value Then
				mvarManagementFeePercent = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnManagementFeePercentChanged(EventArgs.Empty)
            End If
		End Set
	End Property

    Public Property ServiceName() As String
        Get
            ServiceName = mvarServiceName
        End Get
        Set(ByVal Value As String)
            ' Text comparison ignores case, so changing only the letter case is ignored and leaves
            ' the object clean.
            If StrComp(mvarServiceName, Value, CompareMethod.Text) <> 0 Then
                mvarServiceName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnServiceNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

	Public Property ServiceCode() As String
		Get
			ServiceCode = mvarServiceCode
		End Get
		Set(ByVal Value As String)
            Dim be As Exception
            Try
                ' Normalises to trimmed upper case before comparing, so " ab " and "AB" count as
                ' the same code.
                Value = UCase(Trim(Value))
                If StrComp(mvarServiceCode, Value, CompareMethod.Text) <> 0 Then
                    mvarServiceCode = Value
                    mvarIsDirty = True
                    mIsEditableDirty = True
                    _changeCt = _changeCt + 1
                    ' OnServiceCodeChanged writes the name and ID fields directly, bypassing their
                    ' setters, so the two following calls raise the name and ID notifications; if
                    ' the lookup throws, none of the three notifications completes.
                    Me.OnServiceCodeChanged(New EventArgs())
                    Me.OnServiceNameChanged(New EventArgs())
                    Me.OnServiceIDChanged(New EventArgs())
                End If
            Catch e As Exception
                If Value = String.Empty OrElse Value = Nothing Then
                    If (_changeCt > 1) Then
                        be = New BillException("BillItem Code cannot be blank")
                        Throw be
                    End If
                End If
                ' A failed lookup sets ServiceItemExist to False just before throwing, so an
                ' unknown code reports "does not exist".
                If Not ServiceItemExist Then
                    be = New BillException("This service currently does not exist in the system")
                    Throw be
                End If
                Trace.WriteLineIf(HWSCommon.ErrorHandler.TraceBS.Enabled, "BillAgencyItem: BillItemCode: " + e.Message)
                Throw e
            End Try
		End Set
	End Property

    Public Property ServiceItemExist() As Boolean
        Get
            Return _ServiceItemExist
        End Get
        Set(ByVal Value As Boolean)
            _ServiceItemExist = Value
        End Set
    End Property

	Public ReadOnly Property IsNew() As Boolean
		Get
			IsNew = mvarIsNew
		End Get
	End Property
	Public ReadOnly Property IsDirty() As Boolean
		Get
			IsDirty = mvarIsDirty
		End Get
	End Property
	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
	Public Event RemoveMe As EventHandler
	Public Event IDChanged As EventHandler
	Public Event ServiceIDChanged As EventHandler
	Public Event ManagementFeePercentChanged As EventHandler
	Public Event ServiceNameChanged As EventHandler
	Public Event ServiceCodeChanged As EventHandler

#Region "Property Changed Handling"
	Protected Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        ' While an edit session is open, PropertyChanged is suppressed; the specific XxxChanged
        ' events still fire, and EndEdit sends one "All" notification afterwards.
        If Not mIsEditing Then RaiseEvent PropertyChanged(Me, e)
	End Sub

	Protected Sub OnRemoveMe(ByVal e As EventArgs)
		RaiseEvent RemoveMe(Me, e)
	End Sub

	Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
		OnPropertyChanged(New PropertyChangedEventArgs(propertyName))
	End Sub

	Protected Sub OnIDChanged(ByVal e As EventArgs)
		RaiseEvent IDChanged(Me, e)
		OnPropertyChangedMethod("ID")	
	End Sub

	Protected Sub OnServiceIDChanged(ByVal e As EventArgs)
		RaiseEvent ServiceIDChanged(Me, e)
		OnPropertyChangedMethod("ServiceID")	
	End Sub

	Protected Sub OnManagementFeePercentChanged(ByVal e As EventArgs)
		RaiseEvent ManagementFeePercentChanged(Me, e)
		OnPropertyChangedMethod("ManagementFeePercent")	
	End Sub

    Protected Sub OnServiceNameChanged(ByVal e As EventArgs)
        RaiseEvent ServiceNameChanged(Me, e)
        OnPropertyChangedMethod("ServiceName")
    End Sub

	Protected Sub OnServiceCodeChanged(ByVal e As EventArgs)
        Try
            ' Reads through the getter, so the trimmed, upper-cased code is what gets looked up.
            Dim si As ServiceDetail = ServiceDetailDBLayer.GetByCode(Me.ServiceCode)
            If Not (si Is Nothing) Then
                ServiceItemExist = True
                Me.mvarServiceName = si.HBillDesc
                Me.mvarServiceID = si.ID
            Else
                ServiceItemExist = False
                ' A missing service becomes a BillException, which the Catch below rewraps with
                ' the same message.
                Throw New BillException
            End If
		RaiseEvent ServiceCodeChanged(Me, e)
		OnPropertyChangedMethod("ServiceCode")	
        Catch ex As Exception
            Throw New BillException(ex.Message)
        End Try
	End Sub

#End Region
	''' <summary>
	''' Called by the data layer after a load or save; it does not touch the edit-session flags.
	''' </summary>
	Friend Sub clearDirty()
		mvarIsDirty = False
    End Sub

	Friend Sub clearNew()
		mvarIsNew = False
    End Sub

#Region "Edit Methods"

    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Stays True until the first EndEdit, so cancelling the first edit session of a freshly added
    ''' row raises RemoveMe instead of restoring state.
    ''' </summary>
    Private mIsEditableNew As Boolean = True '//initial value must be true
    Private mIsEditableDirty As Boolean = False

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' Nested BeginEdit calls are ignored so the first snapshot is kept; SaveState is what sets
        ' mIsEditing.
        If Not mIsEditing Then
            Me.SaveState()
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs())
                ' RemoveMe lets the owning list discard the row; no field values are restored on
                ' this path.
                mIsEditing = False
            Else
                Me.RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty = True Then
            OnPropertyChanged(New PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub

    Private mID As Int32
	Private mServiceID As Integer
	Private mManagementFeePercent As Decimal
    Private mServiceName As String
	Private mIsDirty As Boolean
	Private mIsNew As Boolean
	Private mServiceCode As String




    ''' <summary>
    ''' Snapshots the dirty and new flags along with the data, so a cancelled edit also undoes
    ''' dirtiness; ServiceItemExist and _changeCt are not saved.
    ''' </summary>
    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mServiceID = mvarServiceID
        mManagementFeePercent = mvarManagementFeePercent
        mServiceName = mvarServiceName
        mServiceCode = mvarServiceCode
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        mvarID = mID
        mvarServiceID = mServiceID
        mvarManagementFeePercent = mManagementFeePercent
        mvarServiceName = mServiceName
        mvarIsDirty = mIsDirty
        mvarServiceCode = mServiceCode
        mvarIsNew = mIsNew

        mIsEditing = False
    End Sub


#End Region


End Class
