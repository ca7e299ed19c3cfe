''' <summary>
''' Carries one named area's energy split by end use, from heating to equipment, plus displaced
''' electricity, and is exposed to COM through ComClass.
''' </summary>
<ComClass()>
Public Class objEPCEnergyUse

    Public Property Name() As String
    Public Property Area() As Double
    Public Property Heating() As Double
    Public Property Cooling() As Double
    Public Property Auxiliary() As Double
    Public Property Lighting() As Double
    Public Property DHW() As Double
    Public Property Equipment() As Double

    ' Displaced Electricity
    Public Property DispElec() As Double

End Class
