''' <summary>
''' Extends TaskAction with two enums: a three-stage status and a patient notification state.
''' </summary>
Public Class PathologyTaskAction
    Inherits TaskAction

    Public Enum PathologyStatus
        Initial
        Pending
        Complete
    End Enum

    Public Enum PathologyPatientStatus
        Notified
        NotNotified
        NotApplicable
    End Enum

End Class
