/*
 * Wraps a valve for reports, listing its schedule, design pressure drop and design flow rate, plus
 * the design capacity signal when the valve has control arcs. GetResultsSummary returns null
 * rather than an empty dictionary, so callers must test for null.
 */
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class ValveReport : Valve, ITPDComponentForReports
    {
        public ValveReport(Valve component) : base((TPD.Valve)component.COMComponent) { }


        public Dictionary<string, string> GetPropertySummary()
        {
            Dictionary<string, string> dict = new Dictionary<string, string>
            {
                { RM.GetString("Component_Schedule"), TPDSummary.SummariseSchedule(this.Schedule) },
            };

            var keyMeasureValuePair = TPDSummary.SummariseDesignPressureDrop(this.DesignPressureDrop, this.Capacity, "");
            // With an empty suffix the returned key may end in spaces; TrimEnd removes only
            // trailing spaces, so a key ending in a space is stored without it.
            dict[keyMeasureValuePair.Key.TrimEnd(' ')] = keyMeasureValuePair.Value;

            // The condition reduces to drop != 0 or capacity == 0. With drop 0 and capacity 5 no
            // flow row is written; with drop 0 and capacity 0 it is.
            if (this.DesignPressureDrop != 0 || (this.DesignPressureDrop == 0 && this.Capacity == 0))
            {
                if (this.DesignFlowRate != 0)
                {
                    dict[RM.GetString("Component_DesignFlowRate")] = TPDSummary.ConvertDoubleForReport(this.DesignFlowRate, TasConv.UnitType.typeLiquidVolumeFlowRate);
                }
                else
                {
                    // A zero flow rate falls back to the first output pipe's design flow, and to a
                    // reported 0 when that pipe is null.
                    var outputPipe = GetOutputPipe(1, 1);

                    if (outputPipe != null)
                    {
                        dict[RM.GetString("Component_DesignFlowRate")] = TPDSummary.ConvertDoubleForReport(outputPipe.DesignFlowRate, TasConv.UnitType.typeLiquidVolumeFlowRate);
                    }
                    else
                    {
                        dict[RM.GetString("Component_DesignFlowRate")] = TPDSummary.ConvertDoubleForReport(0, TasConv.UnitType.typeLiquidVolumeFlowRate);
                    }
                }
            }

            if (this.GetControlArcCount(1) > 0)
            {
                dict[RM.GetString("Component_DesignFlowCapacitySignal")] = TPDSummary.ConvertDoubleForReport(this.DesignCapacitySignal, TasConv.UnitType.typeDimensionless);
            }

            return dict;
        }

        public Dictionary<string,string> GetResultsSummary()
        {
            return null;
        }

    }
}
