/*
 * Turns an electrical group into report tables. Its properties are the electrical fuel source at
 * index 1 and its group type, and its results are the annual electrical demand.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using TasConv;
using static CYDAFEN.ReportGenerator.Data.HelperMethods.RM;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class ElectricalGroupReport : ElectricalGroup, ITPDComponentForReports
    {
        /// <summary>
        /// Reuses the underlying TPD.ElectricalGroup of the given wrapper; the cast throws
        /// InvalidCastException for any other type.
        /// </summary>
        public ElectricalGroupReport(ElectricalGroup component) : base((TPD.ElectricalGroup)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            return new Dictionary<string, string>
            {
                {GetString("Component_ElectricalSource"), TPDSummary.SummariseFuelSource(GetFuelSource(1))},
                {GetString("Component_Type2"), ElectricalGroupType.ToFullString() }
            };
        }
        public Dictionary<string, string> GetResultsSummary()
        {
            // A single row whose text comes from the annual summary of electrical demand, in large
            // electrical-energy units.
            var summary = new Dictionary<string, string>
            {
                {
                    SystemsResultType.ElectricalDemand.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.ElectricalDemand, true, UnitType.typeElectricalEnergyLarge)
                }
            };

            return summary;
        }
    }
}
