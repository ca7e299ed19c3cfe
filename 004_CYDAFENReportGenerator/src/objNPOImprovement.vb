' Holds improvement figures as plain Double properties: one for each end use (heating, cooling,
' auxiliary, equipment, lighting) plus a total, repeated as unprefixed, thermal and electrical
' groups. The class computes nothing itself.
#Region "NPO Improvement Object"
Public Class objNPOImprovement
    Public Sub New()
    End Sub
    Public Property HeatingImprovement As Double
    Public Property CoolingImprovement As Double
    Public Property AuxImprovement As Double
    Public Property EquipImprovement As Double
    Public Property LightingImprovement As Double
    ''' <summary>
    ''' TotalImprovement is stored rather than summed from the five end uses, so whoever fills this
    ''' object must set it alongside them.
    ''' </summary>
    Public Property TotalImprovement As Double
    Public Property ThermalHeatingImprovement As Double
    Public Property ThermalCoolingImprovement As Double
    Public Property ThermalAuxImprovement As Double
    Public Property ThermalEquipImprovement As Double
    Public Property ThermalLightingImprovement As Double
    Public Property ThermalTotalImprovement As Double
    Public Property ElectricalHeatingImprovement As Double
    Public Property ElectricalCoolingImprovement As Double
    Public Property ElectricalAuxImprovement As Double
    Public Property ElectricalEquipImprovement As Double
    Public Property ElectricalLightingImprovement As Double
    Public Property ElectricalTotalImprovement As Double
End Class
#End Region
