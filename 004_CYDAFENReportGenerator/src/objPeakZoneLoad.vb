''' <summary>
''' Holds one zone's identity, size, and its Heating and Cooling values as doubles.
''' </summary>
Public Class objPeakZoneLoad
    Public Property Name As String
    Public Property Number As Integer
    Public Property Area As Double
    Public Property Volume As Double

    Public Property Heating As Double
    Public Property Cooling As Double

End Class
