Namespace Global.CustomControls

    ''' <summary>
    ''' Text box of the search and entry forms. With NumericOnly it accepts digits and one decimal
    ''' point only.
    ''' </summary>
    Public Class CTextBox
        Inherits System.Windows.Forms.TextBox
        Implements ICustomControl

        ''' <summary>
        ''' False until set, so by default every key is accepted.
        ''' </summary>
        Private mvarNumericOnly As Boolean

        Public Property NumericOnly() As Boolean
            Get
                Return mvarNumericOnly
            End Get
            Set(ByVal Value As Boolean)
                mvarNumericOnly = Value
            End Set
        End Property

        Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
            ' Control keys such as Backspace, and digits, always pass; only other printable keys
            ' are checked.
            If mvarNumericOnly AndAlso Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then
                ' A point is let through only while the text has none: typing one into 12 gives
                ' 12. while typing one into 12.5 is refused.
                If Not (e.KeyChar = "."c AndAlso MyBase.Text.IndexOf("."c) < 0) Then
                    e.Handled = True
                End If
            End If
            ' The base is still called, so KeyPress handlers run and see Handled set.
            MyBase.OnKeyPress(e)
        End Sub

        Private ReadOnly Property ControlName() As String Implements ICustomControl.Name
            Get
                Return MyBase.Name
            End Get
        End Property

        Private ReadOnly Property ControlText() As String Implements ICustomControl.Text
            Get
                Return MyBase.Text
            End Get
        End Property

        ''' <summary>
        ''' The entered text, trimmed.
        ''' </summary>
        Public ReadOnly Property val() As Object Implements ICustomControl.val
            Get
                ' Comes back as a String, not a number, even when NumericOnly is on.
                Return Trim(MyBase.Text)
            End Get
        End Property
    End Class

End Namespace
