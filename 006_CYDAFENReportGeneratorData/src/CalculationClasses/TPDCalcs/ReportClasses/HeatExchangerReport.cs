/*
 * Summarises a heat exchanger's settings for reports, filling a dictionary by indexer so that a
 * repeated label overwrites the earlier row instead of throwing. Which rows appear depends on the
 * calculation method and on the bypass position. The results summary is always null.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using TPD;
using HeatExchanger = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.HeatExchanger;
using UnitType = TasConv.UnitType;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
	public class HeatExchangerReport : HeatExchanger, ITPDComponentForReports
	{
		/// <summary>
		/// The cast throws InvalidCastException if component.COMComponent is not a
		/// TPD.HeatExchanger.
		/// </summary>
		public HeatExchangerReport(HeatExchanger component) : base((TPD.HeatExchanger)component.COMComponent) { }

		public Dictionary<string, string> GetPropertySummary()
		{
			var propertySummary = new Dictionary<string, string>();
			// Each side's pressure drop is summarised with its own capacity and tagged with "(1)"
			// or "(2)". The returned pair supplies both label and text, and if both sides returned
			// the same key the second would replace the first.
			var summary = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop1, Capacity1, "(1)");
			propertySummary[summary.Key] = summary.Value;
			summary = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop2, Capacity2, "(2)");
			propertySummary[summary.Key] = summary.Value;
			// Only the efficiency and NTU methods add rows. Any other ExchCalcType value leaves
			// out both the method row and its inputs.
			if (ExchCalcType == tpdExchangerCalcMethod.tpdExchangerCalcEfficiency)
			{
				propertySummary[RM.GetString("Component_CalcMethod")] = RM.GetString("Component_Efficiency");
				// Component_Efficiency is used here both as the value text of the method row and
				// as the key of the efficiency row.
				propertySummary[RM.GetString("Component_Efficiency")] = TPDSummary.SummariseProfileData(Efficiency, UnitType.typeDimensionless);
			}
			else if (ExchCalcType == tpdExchangerCalcMethod.tpdExchangerCalcNTU)
			{
				propertySummary[RM.GetString("Component_CalcMethod")] = RM.GetString("Component_NTUMethod");
				propertySummary[RM.GetString("Component_HeatTransferSurfaceArea")] = TPDSummary.ConvertDoubleForReport(HeatTransSurfArea, UnitType.typeArea);
				propertySummary[RM.GetString("Component_HeatTransferCoe")] = TPDSummary.ConvertDoubleForReport(HeatTransCoeff, UnitType.typeConductance);
				propertySummary[RM.GetString("Component_ExchangerType")] = ExchangerType.ToFullString();
			}
			// The bypass row is always written. The three setpoint rows follow only when
			// BypassPosition is anything other than tpdExchangerBypassNone.
			propertySummary[RM.GetString("Component_Bypass")] = BypassPosition.ToDisplayedSoftwareString();
			if (BypassPosition != tpdExchangerPosition.tpdExchangerBypassNone)
			{
				// Only the first setpoint is passed the component and the value 1. Setpoint2 is
				// summarised as plain profile data.
				propertySummary[RM.GetString("Component_Setpoint")] = TPDSummary.SummariseProfileDataWithController(this, Setpoint, 1, UnitType.typeTemperature);
				propertySummary[RM.GetString("Component_SetpointPosition")] = SetpointPosition.ToDisplayedSoftwareString();
				propertySummary[RM.GetString("Component_Setpoint2")] = TPDSummary.SummariseProfileData(Setpoint2, UnitType.typeTemperature);
			}

			return propertySummary;
		}

		public Dictionary<string, string> GetResultsSummary()
		{
			// Returns null, not an empty dictionary, so callers must test for null before reading
			// results.
			return null;
		}
	}
}
