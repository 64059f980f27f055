' Holds one billable cost line with an ID, a database name, a display name and an amount, and
' raises PropertyChanged whenever a property setter runs. Only the CostName setter marks the item
' dirty, and only when the new name differs ignoring case. IsCustom and CustomName are derived
' from the database name, so it must be set before either is read.
Imports System.ComponentModel

Public Class BillItemCost
    ''' <summary>
    ''' These backing fields are public, so assigning them directly raises no PropertyChanged and
    ''' leaves IsDirty untouched.
    ''' </summary>
    Public mvarCost As Decimal
    Public mvarID As Integer
    Public mvarCostName As String
    Public mvarCostDBName As String

    ''' <summary>
    ''' Shared, public and writable, so a change here applies to every instance and to all code that
    ''' reads these range bounds.
    ''' </summary>
    Public Shared startnoneditable As Integer = 1
    Public Shared endnoneditable As Integer = 8

    Public Shared starteditable As Integer = 9
    Public Shared endeditable As Integer = 30

    Private _isdirty As Boolean
    Public Event PropertyChanged As PropertyChangedEventHandler

#Region " Properties "
    Public ReadOnly Property IsCustom() As Boolean
        Get
            Return CostDBName.IndexOf("CUSTOM") > -1
        End Get
    End Property
    Public Property IsDirty() As Boolean
        Get
            Return _isdirty
        End Get
        Set(ByVal Value As Boolean)
            _isdirty = Value
        End Set
    End Property
    Public ReadOnly Property CustomName() As String
        Get
            ' Checked from 15 down to 1 because "CUSTOM1" is contained in "CUSTOM10" through
            ' "CUSTOM15": checking in ascending order, a name ending in CUSTOM12 would report
            ' CUSTOM1. With no match, the getter returns Nothing.
            If CostDBName.IndexOf("CUSTOM15") > -1 Then Return "CUSTOM15"
            If CostDBName.IndexOf("CUSTOM14") > -1 Then Return "CUSTOM14"
            If CostDBName.IndexOf("CUSTOM13") > -1 Then Return "CUSTOM13"
            If CostDBName.IndexOf("CUSTOM12") > -1 Then Return "CUSTOM12"
            If CostDBName.IndexOf("CUSTOM11") > -1 Then Return "CUSTOM11"
            If CostDBName.IndexOf("CUSTOM10") > -1 Then Return "CUSTOM10"
            If CostDBName.IndexOf("CUSTOM9") > -1 Then Return "CUSTOM9"
            If CostDBName.IndexOf("CUSTOM8") > -1 Then Return "CUSTOM8"
            If CostDBName.IndexOf("CUSTOM7") > -1 Then Return "CUSTOM7"
            If CostDBName.IndexOf("CUSTOM6") > -1 Then Return "CUSTOM6"
            If CostDBName.IndexOf("CUSTOM5") > -1 Then Return "CUSTOM5"
            If CostDBName.IndexOf("CUSTOM4") > -1 Then Return "CUSTOM4"
            If CostDBName.IndexOf("CUSTOM3") > -1 Then Return "CUSTOM3"
            If CostDBName.IndexOf("CUSTOM2") > -1 Then Return "CUSTOM2"
            If CostDBName.IndexOf("CUSTOM1") > -1 Then Return "CUSTOM1"
        End Get
    End Property
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
            OnPropertyChangedMethod("ID")
        End Set
    End Property
    Public Property Cost() As Decimal
        Get
            ' The stored value keeps full precision and only reads are rounded, to 2 places with
            ' Decimal.Round's banker's rounding, so 12.345 reads as 12.34 and 12.355 reads as
            ' 12.36.
            Return Decimal.Round(mvarCost, 2)
        End Get
        Set(ByVal Value As Decimal)
            mvarCost = Value
            OnPropertyChangedMethod("Cost")
        End Set
    End Property
    Public Property CostName() As String
        Get
            Return mvarCostName
        End Get
        Set(ByVal Value As String)
            ' StrComp with Text ignores case, so renaming "Default Fee" to "DEFAULT FEE" changes
            ' nothing and does not mark the item dirty; any other new name is stored uppercased.
            If StrComp(mvarCostName, Value, CompareMethod.Text) <> 0 Then
                mvarCostName = UCase$(Value)
                IsDirty = True
                OnPropertyChangedMethod("CostName")
            End If
        End Set
    End Property
    Public Property CostDBName() As String
        Get
            Return mvarCostDBName
        End Get
        Set(ByVal Value As String)
            mvarCostDBName = Value
            OnPropertyChangedMethod("CostDBName")
        End Set
    End Property
#End Region
    Protected Sub OnPropertyChangedMethod(ByVal name As String)
        OnPropertyChanged(New PropertyChangedEventArgs(name))
    End Sub

    Protected Overridable Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
End Class
