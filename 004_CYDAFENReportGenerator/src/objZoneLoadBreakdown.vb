''' <summary>
''' Turns one zone's load breakdown result for a given day and hour into report rows, one row per
''' building element. Each row repeats the zone-level geometry, gains, losses and temperatures next
''' to that element's own name, area and heat loss. This lets rows be listed or grouped flat. Create
''' is the only code here that fills the properties, and it leaves OrderID at zero.
''' </summary>
Public Class objZoneLoadBreakdown
    Public Property ZoneName As String
    Public Property ZoneArea As Double
    Public Property ZoneVolume As Double
    Public Property Day As Integer
    Public Property Hour As Integer
    Public Property BuildingElementName As String
    Public Property ElementHeatLoss As Double
    Public Property ElementArea As Double
    Public Property NullLoss As Double
    Public Property InfiltrationLoss As Double
    Public Property VentilationIzamLoss As Double
    Public Property InfiltrationACH As Double
    Public Property VentilationACH As Double
    Public Property ExternalApertureLoss As Double
    Public Property SolarGain As Double
    Public Property LightingGain As Double
    Public Property OccupancyGain As Double
    Public Property EquipmentGain As Double
    Public Property AirHeat As Double
    Public Property TotalHeatLoss As Double
    Public Property SensibleLoad As Double
    Public Property ZoneTemperature As Double
    Public Property ExternalTemperature As Double
    Public Property AirMovementLoss As Double
    Public Property OrderID As Integer


    ''' <summary>
    ''' Takes the name, floor area and volume from the zone and the figures from its result.
    ''' externalDBT is copied unchanged into ExternalTemperature. An empty element list gives an
    ''' empty sequence.
    ''' </summary>
    Public Shared Function Create(ByVal zone As Data.CalculationClasses.TSDCalcs.ZoneCalcClasses.ZoneBreakdownObj, ByVal result As Data.CalculationClasses.TSDCalcs.ZoneCalcClasses.ZoneBreakdownObj.ZoneLoadBreakdownResult, ByVal day As Integer, ByVal hour As Integer, ByVal externalDBT As Double) As IEnumerable(Of objZoneLoadBreakdown)
        Dim returnList As New List(Of objZoneLoadBreakdown)
        For Each el In result.BuildingElementHeatLoss
            Dim obj As New objZoneLoadBreakdown
            obj.ZoneName = zone.Name
            obj.ZoneArea = zone.FloorArea
            obj.ZoneVolume = zone.Volume
            obj.BuildingElementName = el.Name
            obj.ElementArea = el.TotalSurfaceArea
            obj.ElementHeatLoss = el.HeatLoss
            obj.SolarGain = result.SolarGain
            obj.OccupancyGain = result.OccupantSensibleGain
            obj.EquipmentGain = result.EquipmentSensibleGain
            obj.LightingGain = result.LightingGain
            obj.AirHeat = result.AirHeat
            ' The total adds every loss and gain term but counts only the elements not flagged as
            ' null. NullSurfaceLosses is added as its own term. The total is the same on every row
            ' of one call. For example, elements of 100 and 50, one null element of 20,
            ' NullSurfaceLosses of 20 and all other terms 0 give 170.
            Dim th = result.AirMovementLoss + result.BuildingElementHeatLoss.Where(Function(x) (Not x.IsNull)).Sum(Function(x) x.HeatLoss) + result.NullSurfaceLosses + result.VentilationLoss + result.InfiltrationLoss + result.IZAMLoss + result.ExternalApertureLoss + result.SolarGain + result.OccupantSensibleGain + result.EquipmentSensibleGain + result.LightingGain + result.AirHeat
            obj.TotalHeatLoss = th
            obj.SensibleLoad = result.SensibleLoad
            obj.Day = day
            obj.Hour = hour
            obj.InfiltrationLoss = result.InfiltrationLoss
            ' Only VentilationLoss is stored here. IZAMLoss counts toward TotalHeatLoss but is not
            ' kept on its own.
            obj.VentilationIzamLoss = result.VentilationLoss
            obj.ZoneTemperature = result.ZoneTemperature
            obj.AirMovementLoss = result.AirMovementLoss
            obj.ExternalApertureLoss = result.ExternalApertureLoss
            obj.ExternalTemperature = externalDBT
            obj.NullLoss = result.NullSurfaceLosses
            obj.InfiltrationACH = result.InfiltrationACH
            obj.VentilationACH = result.VentilationACH
            returnList.Add(obj)
        Next
        Return returnList
    End Function
End Class
