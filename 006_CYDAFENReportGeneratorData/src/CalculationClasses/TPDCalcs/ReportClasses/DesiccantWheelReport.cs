/*
 * Presents a desiccant wheel's settings to reports as display strings keyed by RM.GetString
 * labels, and offers no results. The constructor builds the base wheel from the source component's
 * COMComponent. The property dictionary holds nine fixed rows plus a heat exchanger setpoint row
 * whose text depends on HESetpointMethod.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class DesiccantWheelReport : CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.DesiccantWheel, ITPDComponentForReports
    {
        /// <summary>
        /// Casts the wrapper's COMComponent to TPD.DesiccantWheel. A null wrapper or a mismatched
        /// COMComponent throws.
        /// </summary>
        public DesiccantWheelReport(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.DesiccantWheel component) : base((TPD.DesiccantWheel)component.COMComponent) { }

        #region IComponentProperties
        public Dictionary<string, string> GetPropertySummary()
        {
            // The initializer calls Add for all nine rows, so duplicate labels would throw
            // ArgumentException. The electrical collection shown is the wheel's primary plant
            // group.
            var summary = new Dictionary<string, string>
            {
                { RM.GetString("Component_Schedule"), TPDSummary.SummariseSchedule(this.Schedule) },
                { RM.GetString("Component_SensibleEfficiency"), TPDSummary.SummariseProfileData(this.SensibleEfficiency, TasConv.UnitType.typeDimensionless) },
                { RM.GetString("Component_Reactivation"), TPDSummary.SummariseProfileData(this.Reactivation, TasConv.UnitType.typeDimensionless) },
                { RM.GetString("Component_MinimumRH"), TPDSummary.SummariseProfileData(this.MinimumRH, TasConv.UnitType.typePercentage) },
                { RM.GetString("Component_MaximumRH"), TPDSummary.SummariseProfileData(this.MaximumRH, TasConv.UnitType.typePercentage) },
                { RM.GetString("Component_HeatExSensEff"), TPDSummary.SummariseProfileData(this.SensibleHEEfficiency, TasConv.UnitType.typeDimensionless) },
                { RM.GetString("Component_HeatExLatEff"), TPDSummary.SummariseProfileData(this.LatentHEEfficiency, TasConv.UnitType.typeDimensionless) },
                { RM.GetString("Component_ElectricalCollection"), TPDSummary.SummarisePlantGroup(this.GetPrimaryCollection()) },
                { RM.GetString("Component_ElectricalLoad"), TPDSummary.SummariseProfileData(this.ElectricalLoad, TasConv.UnitType.typeElectricalPower) }
            };
            // The setpoint row is always added. It holds a profile value when the method is
            // tpdSetpointOn, and the Off label for any other method. If all labels differ, the
            // dictionary always ends with ten rows.
            if (this.HESetpointMethod == TPD.tpdSetpointMethod.tpdSetpointOn)
            {
                summary.Add(RM.GetString("Component_HESetpoint"), TPDSummary.SummariseProfileData(this.HESetpoint, TasConv.UnitType.typeTemperature));
            }
            else
            {
                summary.Add(RM.GetString("Component_HESetpoint"), RM.GetString("Component_Off"));
            }
            return summary;
        }
        #endregion

        #region IComponentResults
        public Dictionary<string, string> GetResultsSummary()
        {
            // Returns null rather than an empty dictionary, so callers must check for null before
            // using results.
            return null;
        }
        #endregion
    }
}
