/*
 * Gives reports a damper's settings as display strings keyed by RM.GetString labels, and has no
 * results to offer. The constructor builds the base damper from the source component's
 * COMComponent. The property list has three fixed rows, plus a minimum flow rate row that appears
 * only when control arcs exist at index 1.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class DamperReport : CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.Damper, ITPDComponentForReports
    {
        /// <summary>
        /// Casts the wrapper's COMComponent to TPD.Damper. A null wrapper or a COMComponent of
        /// another type throws.
        /// </summary>
        public DamperReport(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.Damper component) : base((TPD.Damper)component.COMComponent) { }

        #region IComponentProperties
        public Dictionary<string, string> GetPropertySummary()
        {
            var summary = new Dictionary<string, string>
            {
                { RM.GetString("Component_Schedule"), TPDSummary.SummariseSchedule(this.Schedule) },
                { RM.GetString("Component_DesignFlowRate"), TPDSummary.SummariseFlowRate(this.DesignFlowRate, TasConv.UnitType.typeVolumeFlowRate) },
                { RM.GetString("Component_DesignPressureDrop"), TPDSummary.ConvertDoubleForReportWith0ReturningStringNone(this.DesignPressureDrop, TasConv.UnitType.typePressure)}
            };
            // With zero control arcs at index 1 the dictionary keeps three rows. Add throws
            // ArgumentException if this label equals one already present.
            if (this.GetControlArcCount(1) > 0)
            {
                summary.Add(RM.GetString("Component_MinimumFlowRate"), TPDSummary.SummariseFlowRate(this.MinimumFlowRate, TasConv.UnitType.typeVolumeFlowRate));
            }

            return summary;
        }
        #endregion

        #region IComponentResults
        public Dictionary<string, string> GetResultsSummary()
        {
            // Returns null rather than an empty dictionary, so callers must check for null before
            // reading results.
            return null;
        }
        #endregion
    }
}
