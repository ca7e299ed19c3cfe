''' <summary>
''' Holds the settings for a detailed zone load breakdown report: the source file, a full-year flag,
''' preconditioning days, a TBD path and, for each zone, a chosen day and hour.
''' </summary>
Public Class DetailedZoneLoadBreakdownReportArgs
    Public FilePath As String
    Public IsFullYearSimulation As Boolean
    Public PreconditioningDays As Integer
    Public SelectedZones As New List(Of ZoneItem)
    Private _TBDPath As String
    Public Property TBDPath As String
        Get
            Return _TBDPath
        End Get
        Set(value As String)
            _TBDPath = value
        End Set
    End Property

    Class ZoneItem
        Public ZoneName As String
        Public SelectedDay As Integer
        Public SelectedHour As Integer
    End Class

End Class
