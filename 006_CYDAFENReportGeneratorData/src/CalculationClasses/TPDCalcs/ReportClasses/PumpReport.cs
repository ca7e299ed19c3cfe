/*
 * Turns a pump component into report text: a property dictionary and a single annual load row,
 * built afresh on each call. The property summary starts from fixed rows. It then adds a design
 * flow rate chosen by a fallback chain and a control method chosen by precedence.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class PumpReport : Pump, ITPDComponentForReports
    {
        /// <summary>
        /// Throws InvalidCastException if the wrapped COMComponent is not a TPD.Pump.
        /// </summary>
        public PumpReport(Pump component) : base((TPD.Pump)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            var summary = new Dictionary<string, string>
            {
                {RM.GetString("Component_Schedule"), TPDSummary.SummariseSchedule(Schedule)},
                {RM.GetString("Component_ElectricalSource"), TPDSummary.SummariseFuelSource(GetFuelSource(1))},
                {RM.GetString("Component_OverallEfficiency"), TPDSummary.SummariseProfileData(OverallEfficiency, TasConv.UnitType.typeDimensionless)},
                {RM.GetString("Component_Partload"), RM.GetString("Component_UsingAModifier")},
                {RM.GetString("Component_PeakPressure"), TPDSummary.ConvertDoubleForReport(Pressure, TasConv.UnitType.typePressureLarge)}
            };

            // The comparison is exact, so only a stored value of exactly zero falls back. For
            // example, 0.0 with an output pipe whose DesignFlowRate is 0.5 reports 0.5, and with
            // no output pipe found it reports zero.
            if (DesignFlowRate != 0.0d)
            {
                summary[RM.GetString("Component_DesignFlowRate")] = TPDSummary.ConvertDoubleForReport(DesignFlowRate, TasConv.UnitType.typeLiquidVolumeFlowRate);
            }
            else
            {
                var outputPipe = GetOutputPipe(1, 1);
                if (outputPipe != null)
                {
                    summary[RM.GetString("Component_DesignFlowRate")] = TPDSummary.ConvertDoubleForReport(outputPipe.DesignFlowRate, TasConv.UnitType.typeLiquidVolumeFlowRate);
                }
                else
                {
                    summary[RM.GetString("Component_DesignFlowRate")] = TPDSummary.ConvertDoubleForReport(0.0d, TasConv.UnitType.typeLiquidVolumeFlowRate);
                }
            }

            // Any control arc takes precedence over ControlType, so a pump with one arc reports
            // controller-controlled even when ControlType is fixed speed. Every ControlType other
            // than fixed speed reports variable speed.
            if (GetControlArcCount(1) > 0)
            {
                summary[RM.GetString("Component_ControlMethod")] = RM.GetString("Component_ControllerControlled");
            }
            else if (ControlType == TPD.tpdFanControlType.tpdFanControlFixedSpeed)
            {
                summary[RM.GetString("Component_ControlMethod")] = RM.GetString("Component_FixedSpeed");
            }
            else
            {
                summary[RM.GetString("Component_ControlMethod")] = RM.GetString("Component_VariableSpeed");
            }

            return summary;
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            return new Dictionary<string, string>
            {
                { Enums.SystemsResultType.Load.ToFullString(), TPDSummary.SummariseAnnualResult(this, Enums.SystemsResultType.Load, true, TasConv.UnitType.typeElectricalEnergyLarge) },
            };
        }
    }
}
