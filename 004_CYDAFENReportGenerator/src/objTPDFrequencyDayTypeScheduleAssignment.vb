''' <summary>
''' Pairs a day type with a schedule name; both values are fixed when the object is built and are
''' read back through read-only properties, and the constructor takes the day type first.
''' </summary>
Public Class objTPDFrequencyDayTypeScheduleAssignment
    Private _ScheduleName As String
    Private _DayType As String
    Public Sub New(ByVal daytype As String, ByVal schedule As String)
        _DayType = daytype
        _ScheduleName = schedule
    End Sub
    Public ReadOnly Property ScheduleName() As String
        Get
            Return _ScheduleName
        End Get
    End Property
    Public ReadOnly Property DayType() As String
        Get
            Return _DayType
        End Get
    End Property

End Class
