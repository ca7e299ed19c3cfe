' Collects one month of ten load values for the proposed building and ten for the baseline
' average, and exposes each as a read-only property. AddMonthResults must run once with isProposed
' True and once with False; each run copies values from an objNPOAnnualCompare into that side's
' dictionary, keyed by NPOCompParam. Reading a property before its side is filled throws
' KeyNotFoundException. Each end use has thermal and electrical properties plus a total that adds
' the two, for both proposed and baseline.
Imports CYDAFEN.ReportGenerator.Data

#Region "NPO Monthly Comparison to Baseline Object"
Public Class objNPOMonthCompBaseline

    ''' <summary>
    ''' Both dictionaries are filled only by AddMonthResults and read only by the getters below;
    ''' each side keeps its own entries under the same keys.
    ''' </summary>
    Private _ProposedLoads As Dictionary(Of NPOCompParam, Double)
    Private _AvgBaselineLoads As Dictionary(Of NPOCompParam, Double)

    Sub New()
        _ProposedLoads = New Dictionary(Of NPOCompParam, Double)
        _AvgBaselineLoads = New Dictionary(Of NPOCompParam, Double)
    End Sub

    ''' <summary>
    ''' Copies GetMonthResult for the given month into one side's dictionary, once for each
    ''' NPOCompParam value 0 through 9. Dictionary.Add rejects an existing key, so a second call for
    ''' the same side throws ArgumentException rather than overwriting.
    ''' </summary>
    Public Sub AddMonthResults(ByVal resultObj As objNPOAnnualCompare, ByVal month As Integer, ByVal isProposed As Boolean)
        Dim target As Dictionary(Of NPOCompParam, Double) = If(isProposed, _ProposedLoads, _AvgBaselineLoads)
        ' Overwritten on every call, so Month reports whichever month was passed last; nothing
        ' checks that both sides used the same month.
        _Month = month
        For i As Integer = 0 To 9
            ' The loop counter is cast straight to NPOCompParam, so the getters below work only if
            ' the members they read have values from 0 to 9. CDbl turns the result into the stored
            ' Double.
            target.Add(CType(i, NPOCompParam), CDbl(resultObj.GetMonthResult(CType(i, NPOCompParam), month)))
        Next
    End Sub

    Private _Month As Integer
    ''' <summary>
    ''' Turns the stored month number into text through reportGlobals.ShortMonthString and CStr;
    ''' before any AddMonthResults call _Month is 0.
    ''' </summary>
    Public ReadOnly Property Month As String
        Get
            Return CStr(reportGlobals.ShortMonthString(_Month))
        End Get
    End Property

    Public ReadOnly Property ThermalHeatingProposed As Double
        Get
            Return _ProposedLoads(NPOCompParam.ThermalHeating)
        End Get
    End Property

    Public ReadOnly Property ElectricalHeatingProposed As Double
        Get
            Return _ProposedLoads(NPOCompParam.ElectricalHeating)
        End Get
    End Property

    Public ReadOnly Property HeatingProposed As Double
        Get
            ' Totals are recomputed on each read from the thermal and electrical parts; e.g. 120
            ' thermal plus 30 electrical gives 150 heating.
            Return ThermalHeatingProposed + ElectricalHeatingProposed
        End Get
    End Property

    Public ReadOnly Property ThermalHeatingBaselineAvg As Double
        Get
            Return _AvgBaselineLoads(NPOCompParam.ThermalHeating)
        End Get
    End Property

    Public ReadOnly Property ElectricalHeatingBaselineAvg As Double
        Get
            Return _AvgBaselineLoads(NPOCompParam.ElectricalHeating)
        End Get
    End Property

    Public ReadOnly Property HeatingBaselineAvg As Double
        Get
            ' Same sum over the baseline-average dictionary, so both sides must be loaded before
            ' HeatingProposed can be compared with this.
            Return ThermalHeatingBaselineAvg + ElectricalHeatingBaselineAvg
        End Get
    End Property

    Public ReadOnly Property ThermalCoolingProposed As Double
        Get
            Return _ProposedLoads(NPOCompParam.ThermalCooling)
        End Get
    End Property

    Public ReadOnly Property ElectricalCoolingProposed As Double
        Get
            Return _ProposedLoads(NPOCompParam.ElectricalCooling)
        End Get
    End Property

    Public ReadOnly Property CoolingProposed As Double
        Get
            Return ThermalCoolingProposed + ElectricalCoolingProposed
        End Get
    End Property

    Public ReadOnly Property ThermalCoolingBaselineAvg As Double
        Get
            Return _AvgBaselineLoads(NPOCompParam.ThermalCooling)
        End Get
    End Property

    Public ReadOnly Property ElectricalCoolingBaselineAvg As Double
        Get
            Return _AvgBaselineLoads(NPOCompParam.ElectricalCooling)
        End Get
    End Property

    Public ReadOnly Property CoolingBaselineAvg As Double
        Get
            Return ThermalCoolingBaselineAvg + ElectricalCoolingBaselineAvg
        End Get
    End Property

    Public ReadOnly Property ThermalAuxiliaryProposed As Double
        Get
            Return _ProposedLoads(NPOCompParam.ThermalAuxiliary)
        End Get
    End Property

    Public ReadOnly Property ElectricalAuxiliaryProposed As Double
        Get
            Return _ProposedLoads(NPOCompParam.ElectricalAuxiliary)
        End Get
    End Property

    Public ReadOnly Property AuxiliaryProposed As Double
        Get
            Return ThermalAuxiliaryProposed + ElectricalAuxiliaryProposed
        End Get
    End Property

    Public ReadOnly Property ThermalAuxiliaryBaselineAvg As Double
        Get
            Return _AvgBaselineLoads(NPOCompParam.ThermalAuxiliary)
        End Get
    End Property

    Public ReadOnly Property ElectricalAuxiliaryBaselineAvg As Double
        Get
            Return _AvgBaselineLoads(NPOCompParam.ElectricalAuxiliary)
        End Get
    End Property

    Public ReadOnly Property AuxiliaryBaselineAvg As Double
        Get
            ' As with the other totals, a missing key in either part makes the whole sum throw
            ' rather than count as zero.
            Return ThermalAuxiliaryBaselineAvg + ElectricalAuxiliaryBaselineAvg
        End Get
    End Property

    Public ReadOnly Property ThermalEquipmentProposed As Double
        Get
            Return _ProposedLoads(NPOCompParam.ThermalEquipment)
        End Get
    End Property

    Public ReadOnly Property ElectricalEquipmentProposed As Double
        Get
            Return _ProposedLoads(NPOCompParam.ElectricalEquipment)
        End Get
    End Property

    Public ReadOnly Property EquipmentProposed As Double
        Get
            Return ThermalEquipmentProposed + ElectricalEquipmentProposed
        End Get
    End Property

    Public ReadOnly Property ThermalEquipmentBaselineAvg As Double
        Get
            Return _AvgBaselineLoads(NPOCompParam.ThermalEquipment)
        End Get
    End Property

    Public ReadOnly Property ElectricalEquipmentBaselineAvg As Double
        Get
            Return _AvgBaselineLoads(NPOCompParam.ElectricalEquipment)
        End Get
    End Property

    Public ReadOnly Property EquipmentBaselineAvg As Double
        Get
            Return ThermalEquipmentBaselineAvg + ElectricalEquipmentBaselineAvg
        End Get
    End Property

    Public ReadOnly Property ThermalLightingProposed As Double
        Get
            Return _ProposedLoads(NPOCompParam.ThermalLighting)
        End Get
    End Property

    Public ReadOnly Property ElectricalLightingProposed As Double
        Get
            Return _ProposedLoads(NPOCompParam.ElectricalLighting)
        End Get
    End Property

    Public ReadOnly Property LightingProposed As Double
        Get
            Return ThermalLightingProposed + ElectricalLightingProposed
        End Get
    End Property

    Public ReadOnly Property ThermalLightingBaselineAvg As Double
        Get
            Return _AvgBaselineLoads(NPOCompParam.ThermalLighting)
        End Get
    End Property

    Public ReadOnly Property ElectricalLightingBaselineAvg As Double
        Get
            Return _AvgBaselineLoads(NPOCompParam.ElectricalLighting)
        End Get
    End Property

    Public ReadOnly Property LightingBaselineAvg As Double
        Get
            ' Last of the paired totals: each of the five end uses has one proposed and one
            ' baseline total, built from the same ten dictionary keys.
            Return ThermalLightingBaselineAvg + ElectricalLightingBaselineAvg
        End Get
    End Property

End Class
#End Region
