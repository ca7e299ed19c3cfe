/*
 * Turns a radiator component into report text, with some rows depending on its primary collection.
 * When that collection is exactly a HeatingGroup, both the efficiency property and the consumption
 * result are left out. Otherwise, including when there is no collection, both are added.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class RadiatorReport : Radiator, ITPDComponentForReports
    {
        public RadiatorReport(Radiator component) : base((TPD.Radiator)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            var summary = new Dictionary<string, string>
            {
                {RM.GetString("Component_Schedule"), TPDSummary.SummariseSchedule(Schedule)},
                {RM.GetString("Component_Duty"), TPDSummary.SummariseSizedVariable(Duty, TasConv.UnitType.typeThermalPowerLarge)}
            };

            var collection = GetPrimaryCollection();
            summary.Add(RM.GetString("Component_HeatingCollection"), TPDSummary.SummarisePlantGroup(collection));

            // GetType() compares the exact runtime type, so a collection whose class derives from
            // HeatingGroup still gets the efficiency row. Add throws if the label equals one
            // already present.
            if (collection == null || collection.GetType() != typeof(HeatingGroup))
            {
                summary.Add(RM.GetString("Component_Efficiency"), TPDSummary.SummariseProfileData(Efficiency, TasConv.UnitType.typeDimensionless));
            }

            return summary;
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            var results = new Dictionary<string, string>
            {
                { Enums.SystemsResultType.SensibleHeatingLoad.ToFullString(), TPDSummary.SummariseAnnualResult(this, Enums.SystemsResultType.SensibleHeatingLoad, true, TasConv.UnitType.typeThermalEnergyLarge) }
            };

            // GetPrimaryCollection is called again here rather than shared with
            // GetPropertySummary. The two dictionaries therefore agree only if the collection is
            // unchanged between the calls.
            var collection = GetPrimaryCollection();
            if (collection == null || collection.GetType() != typeof(HeatingGroup))
            {
                results.Add(Enums.SystemsResultType.Consumption.ToFullString(), TPDSummary.SummariseAnnualResult(this, Enums.SystemsResultType.Consumption, true, TasConv.UnitType.typeThermalEnergyLarge));
            }

            return results;
        }
    }
}
