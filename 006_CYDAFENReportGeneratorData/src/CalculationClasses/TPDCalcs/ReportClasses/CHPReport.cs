/*
 * Wraps a CHP plant component so a report can read two string dictionaries from it. The first maps
 * labels from RM.GetString to formatted settings. The second maps result-type names to annual
 * totals. The constructor builds the base component from the source object's COMComponent. Each
 * summary method then builds a new dictionary on every call from inherited properties, and neither
 * method depends on the other having run.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class CHPReport : CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.CHP, ITPDComponentForReports
    {
        /// <summary>
        /// Builds from the given wrapper's COMComponent, not from the wrapper itself. A null
        /// argument throws NullReferenceException, and a COMComponent that can't be cast to TPD.CHP
        /// throws InvalidCastException.
        /// </summary>
        public CHPReport(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.CHP component) : base((TPD.CHP)component.COMComponent) { }

        #region IComponentProperties
        public Dictionary<string, string> GetPropertySummary()
        {
            // The collection initializer calls Add, so these three labels must differ or
            // ArgumentException is thrown. Fuel source indexes 1 and 2 are paired with the fuel
            // and electrical source labels.
            var summary = new Dictionary<string, string>
            {
                { RM.GetString("Component_Schedule"), TPDSummary.SummariseSchedule(this.Schedule) },
                { RM.GetString("Component_FuelSource"), TPDSummary.SummariseFuelSource(this.GetFuelSource(1)) },
                { RM.GetString("Component_ElectricalSource"), TPDSummary.SummariseFuelSource(this.GetFuelSource(2)) }
            };
            // The helper returns both the key and the text because it picks the label from the
            // drop and the capacity together. Writing through the indexer means a key equal to an
            // earlier one replaces that entry instead of throwing.
            var kvp = TPDSummary.SummariseDesignPressureDrop(this.DesignPressureDrop, this.Capacity);
            summary[kvp.Key] = kvp.Value;
            // Delta T uses the With0ReturningStringNone conversion, as the group reports do,
            // rather than the plain ConvertDoubleForReport.
            summary[RM.GetString("Component_DesignFlowDeltaT")] = TPDSummary.ConvertDoubleForReportWith0ReturningStringNone(this.DesignDeltaT, TasConv.UnitType.typeTemperatureRange);
            // The controller-aware summary is given this component as well as the setpoint
            // profile, with index 1 and a temperature unit.
            summary[RM.GetString("Component_Setpoint")] = TPDSummary.SummariseProfileDataWithController(this, this.Setpoint, 1, TasConv.UnitType.typeTemperature);
            summary[RM.GetString("Component_Efficiency")] = TPDSummary.SummariseProfileData(this.Efficiency, TasConv.UnitType.typeDimensionless);
            summary[RM.GetString("Component_HeatToPowerRatio")] = TPDSummary.SummariseProfileData(this.HeatPowerRatio, TasConv.UnitType.typeDimensionless);
            summary[RM.GetString("Component_Duty")] = TPDSummary.SummariseSizedVariable(this.Duty, TasConv.UnitType.typeThermalPowerLarge, false);
            return summary;
        }
        #endregion

        #region IComponentResults
        /// <summary>
        /// Three annual entries: heating demand and consumption in large thermal energy units, and
        /// generated electricity in large electrical energy units. Each is passed this component
        /// and true.
        /// </summary>
        public Dictionary<string, string> GetResultsSummary()
        {
            //This returns a dictionary with a title and the annual value.
            //The value includes the value and units as a string.
            return new Dictionary<string, string>
            {
                { EnumExtensions.ToFullString(SystemsResultType.HeatingDemand), TPDSummary.SummariseAnnualResult(this, SystemsResultType.HeatingDemand, true, TasConv.UnitType.typeThermalEnergyLarge)},
                { EnumExtensions.ToFullString(SystemsResultType.Consumption), TPDSummary.SummariseAnnualResult(this, SystemsResultType.Consumption, true, TasConv.UnitType.typeThermalEnergyLarge)},
                { EnumExtensions.ToFullString(SystemsResultType.GeneratedElectricity), TPDSummary.SummariseAnnualResult(this, SystemsResultType.GeneratedElectricity, true, TasConv.UnitType.typeElectricalEnergyLarge)}
            };
        }
        #endregion


    }
}
