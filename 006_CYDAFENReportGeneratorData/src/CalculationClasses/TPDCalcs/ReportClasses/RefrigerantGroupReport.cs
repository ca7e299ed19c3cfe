/*
 * Turns a refrigerant group into report text. It gives one property row for pipe length and two
 * annual result rows, heating demand and cooling demand, both in large thermal energy units.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class RefrigerantGroupReport : RefrigerantGroup, ITPDComponentForReports
    {
        /// <summary>
        /// Throws InvalidCastException unless COMComponent holds a TPD.RefrigerantGroup.
        /// </summary>
        public RefrigerantGroupReport(RefrigerantGroup component) : base((TPD.RefrigerantGroup)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            return new Dictionary<string, string>
            {
                { RM.GetString("Component_PipeLength"), TPDSummary.SummariseProfileData(PipeLength, TasConv.UnitType.typeDistance) }
            };
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            // The collection initializer calls Add, so the two ToFullString labels must differ or
            // construction throws. Both rows pass true for the flag argument of
            // SummariseAnnualResult.
            return new Dictionary<string, string>
            {
                { Enums.SystemsResultType.HeatingDemand.ToFullString(), TPDSummary.SummariseAnnualResult(this, Enums.SystemsResultType.HeatingDemand, true, TasConv.UnitType.typeThermalEnergyLarge) },
                { Enums.SystemsResultType.CoolingDemand.ToFullString(), TPDSummary.SummariseAnnualResult(this, Enums.SystemsResultType.CoolingDemand, true, TasConv.UnitType.typeThermalEnergyLarge) },
            };
        }
    }
}
