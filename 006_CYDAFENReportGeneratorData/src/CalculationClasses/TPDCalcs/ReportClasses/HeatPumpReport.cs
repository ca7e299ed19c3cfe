/*
 * Builds a heat pump's report rows: the schedule and two fuel sources, then pressure drop and flow
 * delta T. Further rows depend on the pump type and on whether cooling capacity is a fixed value
 * or sized. The results summary gives annual heating and cooling demand plus total consumption,
 * compressor load and ancillary load.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using TPD;
using HeatPump = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.HeatPump;
using UnitType = TasConv.UnitType;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
	public class HeatPumpReport : HeatPump, ITPDComponentForReports
	{
		/// <summary>
		/// The cast throws InvalidCastException if component.COMComponent is not a TPD.HeatPump.
		/// </summary>
		public HeatPumpReport(HeatPump component) : base((TPD.HeatPump)component.COMComponent) { }

		public Dictionary<string, string> GetPropertySummary()
		{
			// Fuel source 1 goes under the plain fuel source label and source 2 under the
			// ancillary label. Later rows are written by indexer, so they overwrite rather than
			// throw.
			var propertySummary = new Dictionary<string, string>
			{
				{RM.GetString("Component_Schedule"), TPDSummary.SummariseSchedule(Schedule)},
				{RM.GetString("Component_FuelSource"), TPDSummary.SummariseFuelSource(GetFuelSource(1))},
				{RM.GetString("Component_AncillaryFuelSource"), TPDSummary.SummariseFuelSource(GetFuelSource(2))}
			};
			// The suffix is empty because a heat pump has a single pressure drop paired with its
			// capacity. The returned pair gives both label and text.
			var summary = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop, Capacity, "");
			propertySummary[summary.Key] = summary.Value;		
			propertySummary[RM.GetString("Component_DesignFlowDeltaT")] = TPDSummary.ConvertDoubleForReportWith0ReturningStringNone(DesignDeltaT, UnitType.typeTemperatureRange);
			propertySummary[RM.GetString("Component_HeatPumpType")] = HeatPumpType.ToFullString();

			// Exchange demand factors apply only to plain VRF. For example, a tpdHeatPumpVRFBC
			// pump skips these two rows but still gets the per-port rows below.
			if (HeatPumpType == tpdHeatPumpType.tpdHeatPumpVRF)
			{
				propertySummary[RM.GetString("Component_ExchangeDemandFactorCool")] = TPDSummary.ConvertDoubleForReport(ADFCoolMode, UnitType.typeDimensionless);
				propertySummary[RM.GetString("Component_ExchangeDemandFactorHeat")] = TPDSummary.ConvertDoubleForReport(ADFHeatMode, UnitType.typeDimensionless);
			}
			// Per-port cooling and heating consumption is shown for all three VRF variants. Every
			// other type omits it.
			if (HeatPumpType == tpdHeatPumpType.tpdHeatPumpVRF ||
				HeatPumpType == tpdHeatPumpType.tpdHeatPumpVRFBC ||
				HeatPumpType == tpdHeatPumpType.tpdHeatPumpHVRFBC)
			{
				propertySummary[RM.GetString("Component_ConsumptionPerPortCooling")] = TPDSummary.ConvertDoubleForReport(PowCoolPort, UnitType.typeElectricalPower);
				propertySummary[RM.GetString("Component_ConsumptionPerPortHeating")] = TPDSummary.ConvertDoubleForReport(PowHeatPort, UnitType.typeElectricalPower);
			}
			// The Duty row only states whether cooling capacity is a fixed value or sized.
			// HeatingCapacity's own type is never checked, so both duties are labelled by the
			// cooling choice.
			if (CoolingCapacity.Type == tpdSizedVariable.tpdSizedVariableValue)
			{
				propertySummary[RM.GetString("Component_Duty")] = RM.GetString("Component_Value");
			}
			else
			{
				propertySummary[RM.GetString("Component_Duty")] = RM.GetString("Component_Sized");
			}
			propertySummary[RM.GetString("Component_CoolingDuty")] = TPDSummary.SummariseProfileData(CoolingCapacity, UnitType.typeThermalPower);
			propertySummary[RM.GetString("Component_HeatingDuty")] = TPDSummary.SummariseProfileData(HeatingCapacity, UnitType.typeThermalPower);
			propertySummary[RM.GetString("Component_CoolingPower")] = TPDSummary.SummariseProfileData(CoolingPower, UnitType.typeElectricalPower);
			propertySummary[RM.GetString("Component_HeatingPower")] = TPDSummary.SummariseProfileData(HeatingPower, UnitType.typeElectricalPower);
			// Ratio rows appear only when cooling capacity is not a fixed value, the mirror of the
			// Value branch above. A value-typed pump shows duties and powers without ratios.
			if (CoolingCapacity.Type != tpdSizedVariable.tpdSizedVariableValue)
			{
				propertySummary[RM.GetString("Component_HeatingCoolingDutyRatio")] = TPDSummary.SummariseHPHeatCoolDutyRatio(HeatCoolDutyRatio);
				propertySummary[RM.GetString("Component_CoolingEnergyInputRatio")] = TPDSummary.ConvertDoubleForReport(CoolCapPowRatio, UnitType.typeDimensionless);
				propertySummary[RM.GetString("Component_HeatingEnergyInputRatio")] = TPDSummary.ConvertDoubleForReport(HeatCapPowRatio, UnitType.typeDimensionless);
			}
			// Motor efficiency uses a percentage unit, while the ratios above are dimensionless.
			propertySummary[RM.GetString("Component_MotorEfficiency")] = TPDSummary.SummariseProfileData(MotorEfficiency, UnitType.typePercentage);
			propertySummary[RM.GetString("Component_StandbyPower")] = TPDSummary.ConvertDoubleForReport(StandbyPower, UnitType.typeElectricalPower);
			propertySummary[RM.GetString("Component_AncillaryLoad")] = TPDSummary.SummariseProfileData(AncillaryLoad, UnitType.typeElectricalPower);

			return propertySummary;
		}

		public Dictionary<string, string> GetResultsSummary()
		{
			// Demands are in large thermal energy units. Consumption and both loads are in large
			// electrical energy units, and every row is passed true.
			return new Dictionary<string, string>
			{
				{SystemsResultType.HeatingDemand.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.HeatingDemand , true, UnitType.typeThermalEnergyLarge)},
				{SystemsResultType.CoolingDemand.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.CoolingDemand , true, UnitType.typeThermalEnergyLarge)},
				{SystemsResultType.TotalConsumption.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.TotalConsumption, true, UnitType.typeElectricalEnergyLarge)},
				{SystemsResultType.CompressorLoad.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.CompressorLoad , true, UnitType.typeElectricalEnergyLarge)},
				{SystemsResultType.AncillaryLoad.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.AncillaryLoad , true, UnitType.typeElectricalEnergyLarge)},
			};		
		}
	}
}
