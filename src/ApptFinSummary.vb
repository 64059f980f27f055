Option Compare Text

''' <summary>
''' Holds one appointment's date, procedure, doctor text, bill amount and id, filled through the
''' constructor or the properties.
''' </summary>
Public Class ApptFinSummary
    Private _apptDate As Date
    Private _apptProced As String
    Private _apptDoc As String
    Private _billAmt As Decimal
    Private _apptID As Integer


    Public Property ApptId() As Integer
        Get
            Return _apptID
        End Get
        Set(ByVal Value As Integer)
            If _apptID <> Value Then
                _apptID = Value
            End If
        End Set
    End Property


    Public Property AppDt() As Date
        Get
            Return _apptDate
        End Get
        Set(ByVal value As Date)
            _apptDate = value
        End Set
    End Property

    Public Property AppProcedure() As String
        Get
            Return _apptProced
        End Get
        Set(ByVal value As String)
            ' StrComp follows the file's Option Compare Text, so this check ignores case. Setting
            ' "ABC" over a stored "abc" leaves "abc" in place, and AppDoctor behaves the same way.
            If StrComp(_apptProced, value) <> 0 Then _apptProced = value
        End Set
    End Property

    Public Property AppDoctor As String
        Get
            Return _apptDoc
        End Get
        Set(ByVal value As String)
            If StrComp(_apptDoc, value) <> 0 Then _apptDoc = value
        End Set
    End Property


    Public Property Amt As Decimal
        Get
            ' Returns the stored amount rounded to two places with Decimal.Round's default
            ' banker's rounding, so 12.345 reads as 12.34. The unrounded value stays stored, and
            ' the setter compares against that.
            Return Decimal.Round(_billAmt, 2)
        End Get
        Set(ByVal Value As Decimal)
            If _billAmt <> Value Then
                _billAmt = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The code argument fills the doctor field that AppDoctor returns.
    ''' </summary>
    Public Sub New(ByVal appid As Integer, ByVal appDt As Date, ByVal proced As String, ByVal amt As Decimal, ByVal code As String)
        _apptID = appid
        _apptDate = appDt
        _apptProced = proced
        _billAmt = amt
        _apptDoc = code
    End Sub

End Class
