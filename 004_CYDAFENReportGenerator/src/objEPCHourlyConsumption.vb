''' <summary>
''' Records one hour's consumption for a named item, split into displaced electricity, lighting,
''' auxiliary, cooling, DHW and heating, and is exposed to COM through ComClass.
''' </summary>
<ComClass()>
Public Class objEPCHourlyConsumption
    Public Property Name() As String
    Public Property Hour() As Integer
    Public Property DisplacedElectricity() As Double
    Public Property Lighting() As Double
    Public Property Auxiliary() As Double
    Public Property Cooling() As Double
    Public Property DHW() As Double
    Public Property Heating() As Double

End Class
