/*
 * Summarises an air-side optimiser's schedule, flow rates, pressure drop and control method for a
 * report, and returns no results. The control method row comes from one of three cases. A
 * fresh-air mixing box reports no optimisation. A setpoint with control arcs, or with more than
 * one modifier, is summarised together with its controller. In every other case, plain
 * optimisation is reported.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class OptimiserReport : CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.Optimiser, ITPDComponentForReports
    {
        /// <summary>
        /// The base and parameter types use the fully qualified Optimiser name. The COM object is
        /// cast to TPD.Optimiser, which throws InvalidCastException on a mismatch.
        /// </summary>
        public OptimiserReport(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.Optimiser component) : base((TPD.Optimiser)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            var propertyDict = new Dictionary<string, string>
            {
                {RM.GetString("Component_Schedule"), TPDSummary.SummariseSchedule(Schedule) },

                { RM.GetString("Component_DesignFlowRate"),
                    TPDSummary.SummariseFlowRate(DesignFlowRate, TasConv.UnitType.typeVolumeFlowRate)},

                { RM.GetString("Component_MinimumFreshAirRate"),
                    TPDSummary.SummariseFlowRate(MinFreshAirRate, TasConv.UnitType.typeVolumeFlowRate)},

                {RM.GetString("Component_DesignPressureDrop"), TPDSummary.ConvertDoubleForReportWith0ReturningStringNone(DesignPressureDrop,
                TasConv.UnitType.typePressure) }
            };

            // The mode-when-off row appears only when a schedule is set. The rows here use Add,
            // which throws ArgumentException if the key already exists.
            if (Schedule != null)
            {
                propertyDict.Add(RM.GetString("Component_ModeWhenOff"), ScheduleMode.ToFullString());
            }

            // The checks run in order, so a mixing box reports no optimisation even if its
            // setpoint has control arcs or several modifiers.
            if (IsFreshAirMixingBox)
            {
                propertyDict.Add(RM.GetString("Component_ControlMethod"), RM.GetString("Component_NoOptimisation"));
            }
            else if (GetControlArcCount(1) > 0 || Setpoint.GetModifierCount() > 1)
            {
                propertyDict.Add(RM.GetString("Component_ControlMethod"),
              TPDSummary.SummariseProfileDataWithController(this, Setpoint, 1, TasConv.UnitType.typeTemperature));
            }
            else
            {
                propertyDict.Add(RM.GetString("Component_ControlMethod"), RM.GetString("Component_Optimisation"));
            }

            return propertyDict;
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            // Returns null rather than an empty dictionary, so callers must check for null.
            return null;
        }
    }
}
