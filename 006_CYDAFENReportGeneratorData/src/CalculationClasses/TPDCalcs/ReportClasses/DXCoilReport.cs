/*
 * Wraps a DX coil component so a report can show it as two label-to-text tables.
 * GetPropertySummary gathers its schedule, refrigerant collection, setpoints, off-coil limits,
 * bypass factor and duties. GetResultsSummary gathers its annual sensible heating, sensible
 * cooling, latent cooling and condensation results. Both methods read the inherited coil state
 * through the TPDSummary helpers, which turn each value into report text in the given unit type,
 * and each call builds a new dictionary.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using TasConv;
using static CYDAFEN.ReportGenerator.Data.HelperMethods.RM;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class DXCoilReport : DXCoil, ITPDComponentForReports
    {
        /// <summary>
        /// Rebuilds the inherited coil around the same underlying TPD.DXCoil object as the given
        /// wrapper; the explicit cast throws InvalidCastException if that object is of another
        /// type.
        /// </summary>
        public DXCoilReport(DXCoil component) : base((TPD.DXCoil)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            // The collection initializer calls Add for each entry, so two keys resolving to the
            // same label would throw ArgumentException. The heating setpoint is summarised with
            // controller index 2 and the cooling setpoint with index 1.
            var summary = new Dictionary<string, string>
            {
                { GetString("Component_Schedule"), TPDSummary.SummariseSchedule(Schedule) }, //Schedule name
                { GetString("Component_RefrigerantCollection"), TPDSummary.SummarisePlantGroup(GetPrimaryCollection()) }, //Refrigerant collection

                { GetString("Component_HeatingSetpoint"), TPDSummary.SummariseProfileDataWithController(this, HeatingSetpoint, 2, UnitType.typeTemperature) },
                { GetString("Component_CoolingSetpoint"), TPDSummary.SummariseProfileDataWithController(this, CoolingSetpoint, 1, UnitType.typeTemperature) },
                { GetString("Component_MaximumOffcoil"), TPDSummary.SummariseProfileData(MaximumOffcoil, UnitType.typeTemperature) }, // Maximum Offcoil Temperature
                { GetString("Component_MinimumOffcoil"), TPDSummary.SummariseProfileData(MinimumOffcoil, UnitType.typeTemperature)}, // Minimum Offcoil Temperature
                { GetString("Component_BypassFactor"), TPDSummary.SummariseProfileData(BypassFactor, UnitType.typeDimensionless)}, //  Coil Dew Point Factor

                { GetString("Component_HeatingDuty"), TPDSummary.SummariseSizedVariable(HeatingDuty, UnitType.typeThermalPowerLarge, false)}, //  Heating Duty
                { GetString("Component_CoolingDuty"), TPDSummary.SummariseSizedVariable(CoolingDuty, UnitType.typeThermalPowerLarge, false)}, //   Cooling Duty

            };

            // The control method row appears only when a control arc exists at either index used
            // for the setpoints above; with neither, the row is left out rather than shown empty.
            if (GetControlArcCount(1) > 0 || GetControlArcCount(2) > 0)
            {
                summary.Add(GetString("Component_ControlMethod"), ControlMethod.ToFullString());
            }

            return summary;
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            var summary = new Dictionary<string, string>
            {
                {
                    SystemsResultType.SensibleHeatingLoad.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.SensibleHeatingLoad, true, UnitType.typeThermalEnergyLarge)
                },
                {
                    SystemsResultType.SensibleCoolingLoad.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.SensibleCoolingLoad, true, UnitType.typeThermalEnergyLarge)
                },
                {
                    SystemsResultType.LatentCoolingLoad.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.LatentCoolingLoad, true, UnitType.typeThermalEnergyLarge)
                },
                {
                    SystemsResultType.Condensation.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.Condensation, false, UnitType.typeVolumeSmall)
                }

            };

            return summary;
        }
    }
}
