/*
 * Reports a heating coil's settings and its annual sensible heating load. Efficiency and
 * consumption rows are added only when the coil's primary collection is missing or is not exactly
 * a HeatingGroup.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using UnitType = TasConv.UnitType;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
	public class HeatingCoilReport : HeatingCoil, ITPDComponentForReports
	{
		/// <summary>
		/// The cast throws InvalidCastException if component.COMComponent is not a TPD.HeatingCoil.
		/// </summary>
		public HeatingCoilReport(HeatingCoil component) : base((TPD.HeatingCoil)component.COMComponent) { }

		public Dictionary<string, string> GetPropertySummary()
		{
			// Setpoint is the only row passed the coil itself and the value 1 along with its
			// profile.
			var propertySummary = new Dictionary<string, string>
			{
				{RM.GetString("Component_Schedule"), TPDSummary.SummariseSchedule(Schedule)},
				{RM.GetString("Component_MaximumOffcoil"), TPDSummary.SummariseProfileData(MaximumOffcoil, UnitType.typeTemperature)},
				{RM.GetString("Component_Setpoint"), TPDSummary.SummariseProfileDataWithController(this, Setpoint, 1, UnitType.typeTemperature)},
				{RM.GetString("Component_Duty"), TPDSummary.SummariseSizedVariable(Duty, UnitType.typeThermalPowerLarge, false)}
			};
			// The collection is fetched once and reused for both its own row and the type test. A
			// null collection is still passed to SummarisePlantGroup.
			var primaryPlantCollection = GetPrimaryCollection();
			propertySummary.Add(RM.GetString("Component_HeatingCollection"), TPDSummary.SummarisePlantGroup(primaryPlantCollection));
			// This is an exact type comparison, so a class derived from HeatingGroup does not
			// count as one and still adds the efficiency row.
			if (primaryPlantCollection == null || primaryPlantCollection.GetType() != typeof (HeatingGroup))
			{
				propertySummary.Add(RM.GetString("Component_Efficiency"), TPDSummary.SummariseProfileData(Efficiency, UnitType.typeDimensionless));
			}
			return propertySummary;
		}

		public Dictionary<string, string> GetResultsSummary()
		{
			var resultsSummary = new Dictionary<string, string>
			{
				{SystemsResultType.SensibleHeatingLoad.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.SensibleHeatingLoad, true, UnitType.typeThermalEnergyLarge)}
			};
			// Fetched again here, and tested the same way as above, so Consumption appears exactly
			// when Efficiency does.
			var primaryPlantCollection = GetPrimaryCollection();
			if (primaryPlantCollection == null || primaryPlantCollection.GetType() != typeof (HeatingGroup))
			{
				resultsSummary.Add(SystemsResultType.Consumption.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.Consumption, true, UnitType.typeThermalEnergyLarge));
			}
			return resultsSummary;
		}
	}
}
