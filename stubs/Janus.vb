' Stands in for the Janus.Windows controls (GridEX grid, Schedule), third-party UI components that no
' package registry serves. Only the types that appear in the library's signatures, with the members the
' library calls: the grid row that carries its bound object, the schedule's interval and date range.
Namespace Janus.Windows.GridEX

    ''' <summary>
    ''' A row of the grid; DataRow is the object the row is bound to.
    ''' </summary>
    Public Class GridEXRow
        Private mDataRow As Object

        Public Sub New(ByVal dataRow As Object)
            mDataRow = dataRow
        End Sub

        Public ReadOnly Property DataRow() As Object
            Get
                Return mDataRow
            End Get
        End Property
    End Class

End Namespace

Namespace Janus.Windows.Schedule

    ''' <summary>
    ''' The schedule's time slot, valued as the number of slots in an hour (AppointmentStatus maps
    ''' 4 to 15 minutes, 12 to 5 minutes, 60 to 1 minute and so on).
    ''' </summary>
    Public Enum Interval
        Hour = 1
        Minutes30 = 2
        Minutes15 = 4
        Minutes10 = 6
        Minutes6 = 10
        Minutes5 = 12
    End Enum

    ''' <summary>
    ''' A range of days shown by the schedule.
    ''' </summary>
    Public Class DateRange
        Private mStart As Date
        Private mEnd As Date

        Public Sub New(ByVal start As Date, ByVal [end] As Date)
            mStart = start
            mEnd = [end]
        End Sub

        Public ReadOnly Property Start() As Date
            Get
                Return mStart
            End Get
        End Property

        Public ReadOnly Property [End]() As Date
            Get
                Return mEnd
            End Get
        End Property
    End Class

End Namespace
