/*
 * Reports a heating group's design pressure drop and distribution settings, plus its annual
 * heating demand, as label-to-text pairs. Properties are written by indexer, so a repeated label
 * overwrites the earlier one.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using TasConv;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
	public class HeatingGroupReport : HeatingGroup, ITPDComponentForReports
	{
		/// <summary>
		/// The cast throws InvalidCastException if component.COMComponent is not a
		/// TPD.HeatingGroup.
		/// </summary>
		public HeatingGroupReport(HeatingGroup component) : base((TPD.HeatingGroup)component.COMComponent) { }

		public Dictionary<string, string> GetPropertySummary()
		{
			Dictionary<string, string> propertySummary = new Dictionary<string, string>();

			// The suffix is empty because the group has a single pressure drop paired with its
			// capacity. The pair's key is used as the label.
			var summary = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop, Capacity, "");
			propertySummary[summary.Key] = summary.Value;

			propertySummary[RM.GetString("Component_DistributionEfficiency")] = TPDSummary.SummariseProfileData(DistributionEfficiency, UnitType.typePercentage);
			propertySummary[RM.GetString("Component_DesignFlowDeltaT")] = TPDSummary.ConvertDoubleForReportWith0ReturningStringNone(DesignDeltaT, UnitType.typeTemperatureRange);
			// This boolean is rendered through ReportStringYesNo instead of a unit conversion.
			propertySummary[RM.GetString("Component_VariableFlowCapacity")] = TPDSummary.ReportStringYesNo(VariableFlowCapacity);
			propertySummary[RM.GetString("Component_MinimumReturnTemperature")] = TPDSummary.ConvertDoubleForReport(MinimumReturnTemp, UnitType.typeTemperature);
			return propertySummary;
		}

		public Dictionary<string, string> GetResultsSummary()
		{
			// The single result is annual heating demand in large thermal energy units.
			return new Dictionary<string, string>
			{
				{SystemsResultType.HeatingDemand.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.HeatingDemand , true, UnitType.typeThermalEnergyLarge)}
			};
		}
	}
}
