''' <summary>
''' Holds one system's or zone's actual and notional PPD, hours and FPS, with its area, an integer
''' multiplier and a group flag, as plain settable properties.
''' </summary>
Public Class objAuxCalc
    Public Property IsGroupType As Boolean
    Public Property SystemName As String
    Public Property SystemType As String
    Public Property ZoneName As String
    Public Property ActualPPD As Double
    Public Property ActualHours As Double
    Public Property ActualFPS As Double
    Public Property NotionalPPD As Double
    Public Property NotionalHours As Double
    Public Property NotionalFPS As Double
    Public Property Area As Double
    Public Property Multi As Integer
End Class
