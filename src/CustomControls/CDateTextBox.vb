Imports System.Globalization

Namespace Global.CustomControls

    ''' <summary>
    ''' Date box: shows defaultText while empty, holds a date as dd/MM/yyyy otherwise. Setting Text
    ''' to something that is not a date throws a FormatException.
    ''' </summary>
    Public Class CDateTextBox
        Inherits System.Windows.Forms.TextBox
        Implements ICustomControl

        Private Const DISPLAY_FORMAT As String = "dd\/MM\/yyyy"
        Private Shared ReadOnly InputFormats As String() = {"d/M/yyyy", "d/M/yy", "d-M-yyyy", "d.M.yyyy", "yyyy-M-d", "yyyy/M/d", "dMMyyyy"}

        Public Sub New()
            MyBase.Text = defaultText
        End Sub

        ''' <summary>
        ''' The text shown while no date is entered.
        ''' </summary>
        Public ReadOnly Property defaultText() As String
            Get
                Return "__/__/____"
            End Get
        End Property

        Public Overrides Property Text() As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal Value As String)
                If Value Is Nothing OrElse Trim(Value) = "" OrElse Value = defaultText Then
                    MyBase.Text = defaultText
                Else
                    MyBase.Text = ParseDate(Value).ToString(DISPLAY_FORMAT)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The entered date; Nothing (the default Date) while the box is empty or invalid.
        ''' </summary>
        Public Property Value() As Date
            Get
                Dim d As Date
                If TryParseDate(MyBase.Text, d) Then
                    Return d
                End If
                Return Nothing
            End Get
            Set(ByVal Value As Date)
                If Value = Nothing Then
                    MyBase.Text = defaultText
                Else
                    MyBase.Text = Value.ToString(DISPLAY_FORMAT)
                End If
            End Set
        End Property

        ''' <summary>
        ''' A typed entry is put in the display form when the box is left; an entry that is not a
        ''' date empties it.
        ''' </summary>
        Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
            Dim d As Date
            If TryParseDate(MyBase.Text, d) Then
                MyBase.Text = d.ToString(DISPLAY_FORMAT)
            Else
                MyBase.Text = defaultText
            End If
            MyBase.OnValidating(e)
        End Sub

        Private Shared Function TryParseDate(ByVal s As String, ByRef d As Date) As Boolean
            If s Is Nothing Then Return False
            s = Trim(s)
            If s = "" Then Return False
            Return Date.TryParseExact(s, InputFormats, CultureInfo.InvariantCulture, DateTimeStyles.None, d)
        End Function

        Private Shared Function ParseDate(ByVal s As String) As Date
            Dim d As Date
            If Not TryParseDate(s, d) Then
                Throw New FormatException("'" & s & "' is not a date")
            End If
            Return d
        End Function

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

        Public ReadOnly Property val() As Object Implements ICustomControl.val
            Get
                Return Me.Value
            End Get
        End Property
    End Class

End Namespace
