/*
 * Presents a cooling coil component to reports as two dictionaries of display strings: its
 * settings keyed by RM.GetString labels, and its annual results keyed by result-type names. The
 * constructor builds the base coil from the given component's COMComponent. Both methods then
 * build a new dictionary on every call from inherited properties.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class CoolingCoilReport : CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.CoolingCoil, ITPDComponentForReports
    {
        /// <summary>
        /// Uses the wrapper's COMComponent cast to TPD.CoolingCoil. A null wrapper throws
        /// NullReferenceException, and a COMComponent of another type throws InvalidCastException.
        /// </summary>
        public CoolingCoilReport(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.CoolingCoil component) : base((TPD.CoolingCoil)component.COMComponent) { }

        #region IComponentProperties
        public Dictionary<string, string> GetPropertySummary()
        {
            // All six rows go through the collection initializer, which calls Add, so two labels
            // resolving to the same text would throw ArgumentException. The cooling collection
            // shown is the coil's primary plant group. The setpoint row is the only one given the
            // component itself.
            return new Dictionary<string, string>
            {
                { RM.GetString("Component_Schedule"), TPDSummary.SummariseSchedule(this.Schedule) },
                { RM.GetString("Component_CoolingCollection"), TPDSummary.SummarisePlantGroup(this.GetPrimaryCollection()) },
                { RM.GetString("Component_MinimumOffcoil"), TPDSummary.SummariseProfileData(this.MinimumOffcoil, TasConv.UnitType.typeTemperature) },
                { RM.GetString("Component_Setpoint"), TPDSummary.SummariseProfileDataWithController(this, this.Setpoint, 1, TasConv.UnitType.typeTemperature) },
                { RM.GetString("Component_BypassFactor"), TPDSummary.SummariseProfileData(this.BypassFactor, TasConv.UnitType.typeDimensionless) },
                { RM.GetString("Component_Duty"), TPDSummary.SummariseSizedVariable(this.Duty, TasConv.UnitType.typeThermalPowerLarge, false) }
            };
        }
        #endregion

        #region IComponentResults
        /// <summary>
        /// Condensation is handled unlike the two load entries: it is passed false and a small
        /// volume unit, where the loads get true and large thermal energy units.
        /// </summary>
        public Dictionary<string, string> GetResultsSummary()
        {
            //This returns a dictionary with a title and the annual value.
            //The value includes the value and units as a string.
            return new Dictionary<string, string>
            {
                { EnumExtensions.ToFullString(SystemsResultType.SensibleCoolingLoad), TPDSummary.SummariseAnnualResult(this, SystemsResultType.SensibleCoolingLoad, true, TasConv.UnitType.typeThermalEnergyLarge)},
                { EnumExtensions.ToFullString(SystemsResultType.LatentCoolingLoad), TPDSummary.SummariseAnnualResult(this, SystemsResultType.LatentCoolingLoad, true, TasConv.UnitType.typeThermalEnergyLarge)},
                { EnumExtensions.ToFullString(SystemsResultType.Condensation), TPDSummary.SummariseAnnualResult(this, SystemsResultType.Condensation, false, TasConv.UnitType.typeVolumeSmall)}
            };
        }
        #endregion
    }
}
