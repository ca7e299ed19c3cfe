/*
 * Adapts a fan to the report interface. Its settings are formatted as label-to-text pairs, a
 * minimum flow row is added depending on control arcs, and its annual load is reported as the only
 * result.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
	public class FanReport : Fan, ITPDComponentForReports
	{
		/// <summary>
		/// The cast throws InvalidCastException if component.COMComponent is not a TPD.Fan.
		/// </summary>
		public FanReport(Fan component) : base((TPD.Fan)component.COMComponent) { }

		public Dictionary<string, string> GetPropertySummary()
		{
			// The primary collection is shown under the electrical collection label. Partload
			// always shows fixed text, and values are written with Add, so a duplicate label would
			// throw.
			var propertySummary = new Dictionary<string, string>
			{
				{RM.GetString("Component_Schedule"), TPDSummary.SummariseSchedule(Schedule)},
				{RM.GetString("Component_ElectricalCollection"), TPDSummary.SummarisePlantGroup(GetPrimaryCollection())},
				{RM.GetString("Component_DesignFlowRate"), TPDSummary.SummariseFlowRate(DesignFlowRate, TasConv.UnitType.typeVolumeFlowRate)},
				{RM.GetString("Component_OverallEfficiency"), TPDSummary.SummariseProfileData(OverallEfficiency, TasConv.UnitType.typeDimensionless)},
				{RM.GetString("Component_HeatGainFactor"), HeatGainFactor.ToString()},
				{RM.GetString("Component_Partload"), RM.GetString("Component_UsingAModifier")},
				{RM.GetString("Component_Pressure"), TPDSummary.ConvertDoubleForReport(Pressure, TasConv.UnitType.typePressure)}
			};
			// Minimum flow rate is shown only when GetControlArcCount(1) returns more than zero.
			// With a count of zero the row is omitted.
			if (GetControlArcCount(1) > 0)
			{
				propertySummary.Add(RM.GetString("Component_MinimumFlowRate"), TPDSummary.SummariseFlowRate(MinimumFlowRate, TasConv.UnitType.typeVolumeFlowRate));
			}
			return propertySummary;
		}

		public Dictionary<string, string> GetResultsSummary()
		{
			// There is a single result: the annual load, in large electrical energy units, with
			// true as the flag.
			var resultSummary = new Dictionary<string, string>
			{
				{SystemsResultType.Load.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.Load , true, TasConv.UnitType.typeElectricalEnergyLarge)}
			};
			return resultSummary;
		}
	}
}
