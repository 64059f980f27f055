''' <summary>
''' A tree node that carries an Appointment and shows that appointment's patient name, upper-cased,
''' as its text.
''' </summary>
Public Class AppointmentTreeNode
    Inherits System.Windows.Forms.TreeNode
    Private mvarAppointment As Appointment

    Public Sub New(ByVal app As Appointment)

        mvarAppointment = app
        Me.Text = UCase(app.PatientName)

    End Sub

    Public ReadOnly Property Appointment() As Appointment
        Get
            Return mvarAppointment
        End Get
    End Property
End Class
