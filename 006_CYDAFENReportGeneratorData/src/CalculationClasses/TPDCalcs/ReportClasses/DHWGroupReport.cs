/*
 * Gives reports a domestic hot water group's settings as display strings keyed by RM.GetString
 * labels, plus a single annual demand total. The constructor builds the base group from the source
 * component's COMComponent. Each method returns a new dictionary per call.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class DHWGroupReport : CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.DHWGroup, ITPDComponentForReports
    {
        /// <summary>
        /// Casts the wrapper's COMComponent to TPD.DHWGroup. A null wrapper or a mismatched
        /// COMComponent throws.
        /// </summary>
        public DHWGroupReport(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.DHWGroup component) : base((TPD.DHWGroup)component.COMComponent) { }

        #region IComponentProperties
        public Dictionary<string, string> GetPropertySummary()
        {
            // Starts empty so the helper-chosen pressure-drop label goes in first. All later rows
            // use the indexer, so a repeated label overwrites rather than throws.
            var summary = new Dictionary<string, string>();
            var kvp = TPDSummary.SummariseDesignPressureDrop(this.DesignPressureDrop, this.Capacity);
            summary[kvp.Key] = kvp.Value;
            summary[RM.GetString("Component_DistributionEfficiency")] = TPDSummary.SummariseProfileData(this.DistributionEfficiency, TasConv.UnitType.typePercentage);
            summary[RM.GetString("Component_DesignFlowDeltaT")] = TPDSummary.ConvertDoubleForReportWith0ReturningStringNone(this.DesignDeltaT, TasConv.UnitType.typeTemperatureRange);
            // The load distribution is turned to text by calling ToFullString on the value, not
            // through a TPDSummary helper.
            summary[RM.GetString("Component_LoadDistribution")] = this.LoadDistribution.ToFullString();
            // The minimum return temperature uses the plain conversion, unlike delta T above.
            summary[RM.GetString("Component_MinimumReturnTemperature")] = TPDSummary.ConvertDoubleForReport(this.MinimumReturnTemp, TasConv.UnitType.typeTemperature);
            return summary;
        }
        #endregion

        #region IComponentResults
        /// <summary>
        /// A single row: annual DHW demand in large thermal energy units, passed true.
        /// </summary>
        public Dictionary<string, string> GetResultsSummary()
        {
            //This returns a dictionary with a title and the annual value.
            //The value includes the value and units as a string.
            return new Dictionary<string, string>
            {
                { EnumExtensions.ToFullString(SystemsResultType.DHWDemand), TPDSummary.SummariseAnnualResult(this, SystemsResultType.DHWDemand, true, TasConv.UnitType.typeThermalEnergyLarge)},
            };
        }
        #endregion
    }
}
