/*
 * Exposes a cooling plant group to reports as a dictionary of its settings keyed by RM.GetString
 * labels, plus a one-row dictionary of annual cooling demand. The constructor builds the base
 * group from the source component's COMComponent. Each method returns a fresh dictionary per call.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class CoolingGroupReport : CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.CoolingGroup, ITPDComponentForReports
    {
        /// <summary>
        /// Casts the wrapper's COMComponent to TPD.CoolingGroup. A null wrapper or a COMComponent
        /// of another type throws.
        /// </summary>
        public CoolingGroupReport(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.CoolingGroup component) : base((TPD.CoolingGroup)component.COMComponent) { }

        #region IComponentProperties
        public Dictionary<string, string> GetPropertySummary()
        {
            // Starts empty so the pressure-drop pair, whose label the helper picks, goes in first.
            // Every row after it uses the indexer, so a repeated label overwrites the earlier
            // value rather than throwing.
            var summary = new Dictionary<string, string>();
            var kvp = TPDSummary.SummariseDesignPressureDrop(this.DesignPressureDrop, this.Capacity);
            summary[kvp.Key] = kvp.Value;
            summary[RM.GetString("Component_DistributionEfficiency")] = TPDSummary.SummariseProfileData(this.DistributionEfficiency, TasConv.UnitType.typePercentage);
            // Delta T uses the With0ReturningStringNone variant, while the maximum return
            // temperature below uses the plain ConvertDoubleForReport.
            summary[RM.GetString("Component_DesignFlowDeltaT")] = TPDSummary.ConvertDoubleForReportWith0ReturningStringNone(this.DesignDeltaT, TasConv.UnitType.typeTemperatureRange);
            summary[RM.GetString("Component_VariableFlowCapacity")] = TPDSummary.ReportStringYesNo(this.VariableFlowCapacity);
            summary[RM.GetString("Component_MaximumReturnTemp")] = TPDSummary.ConvertDoubleForReport(this.MaximumReturnTemp, TasConv.UnitType.typeTemperature);
            return summary;
        }
        #endregion

        #region IComponentResults
        /// <summary>
        /// A single row: annual cooling demand in large thermal energy units, passed true.
        /// </summary>
        public Dictionary<string, string> GetResultsSummary()
        {
            //This returns a dictionary with a title and the annual value.
            //The value includes the value and units as a string.
            return new Dictionary<string, string>
            {
                { EnumExtensions.ToFullString(SystemsResultType.CoolingDemand), TPDSummary.SummariseAnnualResult(this, SystemsResultType.CoolingDemand, true, TasConv.UnitType.typeThermalEnergyLarge)},
            };
        }
        #endregion
    }
}
