''' <summary>
''' Holds one named fuel's actual, notional, reference and typical figures. The first three are set
''' to zero explicitly, and Typical also starts at zero as a Double default.
''' </summary>
<ComClass()>
Public Class objEPCFuelConsumption
    Public Property Name() As String
    Public Property Actual() As Double = 0
    Public Property Notional() As Double = 0
    Public Property Reference() As Double = 0
    Public Property Typical() As Double
End Class
