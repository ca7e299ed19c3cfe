/*
 * Wraps a system zone so the report generator can read it as an ITPDComponentForReports. The
 * constructor rebuilds the base from the wrapped component's COM object. GetPropertySummary turns
 * the zone's three plant collections into labelled summaries, and GetResultsSummary gives annual
 * equipment and lighting gains in large electrical energy units. Both methods build a new
 * dictionary on each call.
 */
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class SystemZoneReport : SystemZone, ITPDComponentForReports
    {
        /// <summary>
        /// The cast throws InvalidCastException if the source's COMComponent is not a
        /// TPD.SystemZone.
        /// </summary>
        public SystemZoneReport(SystemZone component) : base((TPD.SystemZone)component.COMComponent) { }


        public Dictionary<string, string> GetPropertySummary()
        {
            // Add is used rather than the indexer, so two labels that resolve to the same text
            // would throw ArgumentException instead of overwriting.
            Dictionary<string, string> dict = new Dictionary<string, string>();

            dict.Add(RM.GetString("Component_DHWCollection"), TPDSummary.SummarisePlantGroup(GetPrimaryCollection()));

            dict.Add(RM.GetString("Component_EquipmentCollection"), TPDSummary.SummarisePlantGroup(GetEquipmentCollection()));

            dict.Add(RM.GetString("Component_LightingCollection"), TPDSummary.SummarisePlantGroup(GetLightingCollection()));

            return dict;

        }

        public Dictionary<string,string> GetResultsSummary()
        {
            return new Dictionary<string, string>
            {
                {SystemsResultType.EquipmentGain.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this as SystemComponent, SystemsResultType.EquipmentGain, true, TasConv.UnitType.typeElectricalEnergyLarge) },

                {SystemsResultType.LightingGain.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this as SystemComponent, SystemsResultType.LightingGain, true, TasConv.UnitType.typeElectricalEnergyLarge) }
            };
        }
    }
}
