/*
 * Reports a load component's primary collection and load profile as its properties, and its annual
 * load as the single result row. Labels are localised and values are formatted by TPDSummary over
 * the wrapped COM object.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class LoadComponentReport : LoadComponent, ITPDComponentForReports
    {
        public LoadComponentReport(LoadComponent component) : base((TPD.LoadComponent)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            // Both dictionaries hold fixed rows with no branching. The collection row summarises
            // whatever GetPrimaryCollection returns.
            return new Dictionary<string, string>
            {
                {RM.GetString("Component_Collection"),
                    TPDSummary.SummarisePlantGroup(GetPrimaryCollection())},

                {RM.GetString("Component_Load"), TPDSummary.SummariseProfileData(Load,
                    TasConv.UnitType.typeThermalPower) },
            };
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            // The load is reported as annual thermal energy in large units, passing the same true
            // flag used by the other components.
            return new Dictionary<string, string>
            {
                { SystemsResultType.Load.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.Load, true, TasConv.UnitType.typeThermalEnergyLarge)},
            };
        }
    }
}
