/*
 * Reports a fuel group as one property row, the summary of its first fuel source, and one result
 * row, its annual fuel demand in large thermal energy units.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using TasConv;
using UnitType = TasConv.UnitType;
using CYDAFEN.ReportGenerator.Data.Enums;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class FuelGroupReport : FuelGroup, ITPDComponentForReports
    {
        /// <summary>
        /// The cast throws InvalidCastException if component.COMComponent is not a TPD.FuelGroup.
        /// </summary>
        public FuelGroupReport(FuelGroup component) : base((TPD.FuelGroup)component.COMComponent) { }

		public Dictionary<string, string> GetPropertySummary()
		{
			var propertySummary = new Dictionary<string, string>
			{
				{RM.GetString("Component_FuelSource"), TPDSummary.SummariseFuelSource(GetFuelSource(1))}
			};
			return propertySummary;
		}

		public Dictionary<string, string> GetResultsSummary()
		{
			var resultSummary = new Dictionary<string, string>
			{
				{SystemsResultType.FuelDemand.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.FuelDemand , true, UnitType.typeThermalEnergyLarge)},
			};
			return resultSummary;
		}
	}
}
