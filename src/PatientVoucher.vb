Imports System.Runtime.Serialization
Imports GPC.Application.Common

''' <summary>
''' A bill claimed in a patient claim (PatientClaim.VouchersList): a Voucher whose lines are the
''' patient-claim lines (PatientVoucherService). PatientClaimDBLayer stores it with its claim.
''' </summary>
Partial Public Class PatientVoucher
    Inherits Voucher

    Private _PatientServices As New HList(Of PatientVoucherService)

    ''' <summary>
    ''' The lines of the bill as claimed by the patient.
    ''' </summary>
    Public Shadows ReadOnly Property Services() As IList
        Get
            Return _PatientServices
        End Get
    End Property

    ''' <summary>
    ''' The same list as Services, typed. Replacing it raises no PropertyChanged.
    ''' </summary>
    Public Shadows Property ServicesList() As HList(Of PatientVoucherService)
        Get
            Return _PatientServices
        End Get
        Set(ByVal value As HList(Of PatientVoucherService))
            _PatientServices = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub
End Class
