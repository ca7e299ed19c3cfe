''' <summary>
''' Data holders for peak-load records: objPeakLoad stores one PeakLoad with its Day, Hour, Area,
''' temperatures and heating flag, and objPeakLoadCompare adds separate TSD heating and cooling
''' peaks, each with area, day, hour and margin, so one object carries both sets.
''' </summary>
Public Class objPeakLoad
    Public Property IsHeating As Boolean
    Public Property Name As String
    Public Property Number As Integer
    Public Property PeakLoad As Double
    Public Property Day As Integer
    Public Property Hour As Integer
    Public Property Area As Double
    Public Property AirTemp As Double
    Public Property RestTemp As Double
    Public Property Factor As Integer

End Class
Public Class objPeakLoadCompare
    Inherits objPeakLoad

    Public Property TSD As String

    Public Property TSDPeakHeat As Double
    Public Property TSDPeakHeatArea As Double
    Public Property TSDPeakHeatDay As Integer
    Public Property TSDPeakHeatHour As Integer
    Public Property TSDPeakHeatMargin As Double

    Public Property TSDPeakCool As Double
    Public Property TSDPeakCoolArea As Double
    Public Property TSDPeakCoolDay As Integer
    Public Property TSDPeakCoolHour As Integer
    Public Property TSDPeakCoolMargin As Double


End Class
