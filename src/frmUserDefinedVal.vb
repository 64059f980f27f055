' Windows form whose constructor only calls InitializeComponent.
Imports System.Windows.Forms

Public Class frmUserDefinedVal

    Public Sub New()

        MyBase.New()

        InitializeComponent()

    End Sub

End Class
