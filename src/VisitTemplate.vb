Imports System.ComponentModel
Imports GPC.Application.Common

''' <summary>
''' One planned visit of a treatment-plan template (VISIT_TEMPLATE row). It is a Visit whose due
''' point is a count of VisitDueType units after the plan starts instead of a date, so
''' TreatmentPlanTemplate.VisitsList can be handled as visits; its items are the Visit's
''' VisitItems. VisitTemplateDBLayer loads and stores it.
''' </summary>
Partial Public Class VisitTemplate
    Inherits Visit

    Private _VisitDue As Nullable(Of Integer)
    Private _VisitDueType As Nullable(Of Integer)

    Private E_VisitDue As Nullable(Of Integer)
    Private E_VisitDueType As Nullable(Of Integer)

    ''' <summary>
    ''' How many VisitDueType units after the plan starts the visit is due.
    ''' </summary>
    Public Shadows Property VisitDue() As Nullable(Of Integer)
        Get
            Return _VisitDue
        End Get
        Set(ByVal value As Nullable(Of Integer))
            SetNullable(_VisitDue, value, "VisitDue")
        End Set
    End Property

    ''' <summary>
    ''' A VisitDueType value (days, weeks, months, years).
    ''' </summary>
    Public Property VisitDueType() As Nullable(Of Integer)
        Get
            Return _VisitDueType
        End Get
        Set(ByVal value As Nullable(Of Integer))
            SetNullable(_VisitDueType, value, "VisitDueType")
        End Set
    End Property

    ''' <summary>
    ''' Stores value and, only when it differs from the field, raises PropertyChanged and marks
    ''' the row updated, as the Visit's own setters do.
    ''' </summary>
    Private Sub SetNullable(Of T As Structure)(ByRef src As Nullable(Of T), ByVal value As Nullable(Of T), ByVal propName As String)
        If Not Nullable.Equals(src, value) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    Protected Overrides Sub SaveState()
        MyBase.SaveState()
        E_VisitDue = _VisitDue
        E_VisitDueType = _VisitDueType
    End Sub

    Protected Overrides Sub RestoreState()
        MyBase.RestoreState()
        VisitDue = E_VisitDue
        VisitDueType = E_VisitDueType
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub
End Class
