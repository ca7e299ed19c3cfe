/*
 * Wraps a fan coil unit so a report can list its settings and annual results as label-to-text
 * pairs. The constructor rebuilds the base object from the same TPD COM object as the given
 * component. Each summary method then reads the base properties and passes them to TPDSummary for
 * formatting. Both methods apply one rule: when the primary collection is missing, or is not
 * exactly a HeatingGroup, heating efficiency and consumption rows are added. A minimum flow row
 * appears only under VAV control.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using TPD;
using HeatingGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.HeatingGroup;
using FanCoilUnit = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.FanCoilUnit;
using TasConv;
using UnitType = TasConv.UnitType;
using CYDAFEN.ReportGenerator.Data.Enums;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
	public class FanCoilUnitReport : FanCoilUnit, ITPDComponentForReports
	{
		/// <summary>
		/// The cast throws InvalidCastException if component.COMComponent is not a TPD.FanCoilUnit.
		/// A null component fails on the property access before the base constructor runs.
		/// </summary>
		public FanCoilUnitReport(FanCoilUnit component) : base((TPD.FanCoilUnit)component.COMComponent) { }

		public Dictionary<string, string> GetPropertySummary()
		{
			// The collection initializer calls Add for each row, so two labels that resolve to the
			// same text would throw ArgumentException. The Partload row always shows fixed text
			// rather than a value.
			var propertySummary = new Dictionary<string, string>
			{
				{RM.GetString("Component_Schedule"), TPDSummary.SummariseSchedule(Schedule)},
				{RM.GetString("Component_HeatingCollection"), TPDSummary.SummarisePlantGroup(GetPrimaryCollection())},
				{RM.GetString("Component_CoolingCollection"), TPDSummary.SummarisePlantGroup(GetCoolingCollection())},
				{RM.GetString("Component_ElectricalCollection"), TPDSummary.SummarisePlantGroup(GetElectricalCollection())},
				{RM.GetString("Component_ZonePosition"), ZonePosition.ToFullString()},
				{RM.GetString("Component_ControlMethod"), ControlMethod.ToFullString()},
				{RM.GetString("Component_HeatingDuty"), TPDSummary.SummariseSizedVariable(HeatingDuty, UnitType.typeThermalPowerLarge, false)},
				{RM.GetString("Component_CoolingDuty"), TPDSummary.SummariseSizedVariable(CoolingDuty, UnitType.typeThermalPowerLarge, false)},
				{RM.GetString("Component_BypassFactor"), TPDSummary.SummariseProfileData(BypassFactor, UnitType.typeDimensionless)},
				{RM.GetString("Component_DesignFlowRate"), TPDSummary.SummariseFlowRate(DesignFlowRate, UnitType.typeVolumeFlowRate)},
				{RM.GetString("Component_OverallEfficiency"), TPDSummary.SummariseProfileData(OverallEfficiency, UnitType.typeDimensionless)},
				{RM.GetString("Component_HeatGainFactor"), HeatGainFactor.ToString()},
				{RM.GetString("Component_Partload"), RM.GetString("Component_UsingAModifier")},
				{RM.GetString("Component_Pressure"), TPDSummary.ConvertDoubleForReport(Pressure, UnitType.typePressure)}
			};
			// GetPrimaryCollection is called again here instead of reusing the value passed to
			// SummarisePlantGroup above.
			var primaryPlantCollection = GetPrimaryCollection();
			// This is an exact type comparison. A null collection, or any other type, adds the
			// heating efficiency row, and that includes a class derived from HeatingGroup such as
			// HeatingGroupReport.
			if (primaryPlantCollection == null || primaryPlantCollection.GetType() != typeof (HeatingGroup))
			{
				propertySummary.Add(RM.GetString("Component_HeatingEfficiency"), TPDSummary.SummariseProfileData(HeatingEfficiency, UnitType.typeDimensionless));
			}
			// Minimum flow rate is listed only for VAV control. Every other control method leaves
			// the row out entirely.
			if (ControlMethod == tpdFancoilControlMethod.tpdFancoilControlVAV)
			{
				propertySummary.Add(RM.GetString("Component_MinimumFlowRate"), TPDSummary.SummariseFlowRate(MinimumFlowRate, UnitType.typeVolumeFlowRate));
			}
			return propertySummary;
		}

		public Dictionary<string, string> GetResultsSummary()
		{
			// Condensation is the only row passed false and a small volume unit. The three loads
			// use large thermal energy units and the electrical load uses large electrical energy
			// units.
			var resultSummary = new Dictionary<string, string>
			{
				{SystemsResultType.SensibleHeatingLoad.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.SensibleHeatingLoad, true, UnitType.typeThermalEnergyLarge)},
				{SystemsResultType.SensibleCoolingLoad.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.SensibleCoolingLoad , true, UnitType.typeThermalEnergyLarge)},
				{SystemsResultType.LatentCoolingLoad.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.LatentCoolingLoad , true, UnitType.typeThermalEnergyLarge)},
				{SystemsResultType.ElectricalLoad.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.ElectricalLoad , true, UnitType.typeElectricalEnergyLarge)},
				{SystemsResultType.Condensation.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.Condensation , false, UnitType.typeVolumeSmall)}
			};
			var primaryPlantCollection = GetPrimaryCollection();
			// This is the same test as in GetPropertySummary, so the Consumption row appears
			// exactly when the heating efficiency row does.
			if (primaryPlantCollection == null || primaryPlantCollection.GetType() != typeof (HeatingGroup))
			{
				resultSummary.Add(SystemsResultType.Consumption.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.Consumption, true, UnitType.typeThermalEnergyLarge));
			}
			return resultSummary;

		}
	}
}
