/*
 * Turns a spray humidifier component into report text. Five rows are always present.
 * IsDirectEvaporativeCooler then decides whether the setpoint is read as a temperature with tank
 * volume and purge rows added, or as a percentage with neither. Results cover water use, cooling
 * load and electrical load.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class SprayHumidifierReport : SprayHumidifier, ITPDComponentForReports
    {
        public SprayHumidifierReport(SprayHumidifier component) : base((TPD.SprayHumidifier)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            var summary = new Dictionary<string, string>
            {
                {RM.GetString("Component_Schedule"), TPDSummary.SummariseSchedule(Schedule)},
                {RM.GetString("Component_ElectricalCollection"), TPDSummary.SummarisePlantGroup(GetPrimaryCollection())},
                {RM.GetString("Component_Effectiveness"), TPDSummary.SummariseProfileData(Effectiveness, TasConv.UnitType.typeDimensionless)},
                {RM.GetString("Component_WaterFlowCapacity"), TPDSummary.SummariseSizedVariable(WaterFlowCapacity, TasConv.UnitType.typeMassFlowRateSmall, notDuty:true)},
                {RM.GetString("Component_ElectricalLoad"), TPDSummary.SummariseProfileData(ElectricalLoad, TasConv.UnitType.typeElectricalPower)}
            };

            if (IsDirectEvaporativeCooler)
            {
                // Setpoint is summarised together with this component and the argument 1, and only
                // in this branch is its unit a temperature.
                summary.Add(RM.GetString("Component_Setpoint"), TPDSummary.SummariseProfileDataWithController(this, Setpoint, 1, TasConv.UnitType.typeTemperature));
                summary.Add(RM.GetString("Component_TankVolume"), TPDSummary.SummariseSizedVariable(TankVolume, TasConv.UnitType.typeVolumeSmall, notDuty:true));
                var purge = TankHours;
                // A purge value of exactly zero shows fixed not-purged text. Any other value is
                // shown by calling ToString on the raw number with no unit conversion, so for
                // example 24 shows as 24.
                if (purge == 0)
                {
                    summary.Add(RM.GetString("Component_TankPurge"), RM.GetString("Component_TankNotPurged"));
                }
                else
                {
                    summary.Add(RM.GetString("Component_TankPurge"), purge.ToString());
                }
            }
            else
            {
                // Outside the direct evaporative cooler case, the setpoint is in percentage units
                // and no tank rows are added.
                summary.Add(RM.GetString("Component_Setpoint"), TPDSummary.SummariseProfileDataWithController(this, Setpoint, 1, TasConv.UnitType.typePercentage));
            }

            return summary;
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            // Water use passes false for the flag argument of SummariseAnnualResult, while the two
            // load rows pass true. Water use is also given in small volume units rather than
            // energy.
            return new Dictionary<string, string>
            {
                { SystemsResultType.WaterUse.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.WaterUse, false, TasConv.UnitType.typeVolumeSmall) },
                { SystemsResultType.CoolingLoad.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.CoolingLoad, true, TasConv.UnitType.typeThermalEnergyLarge) },
                { SystemsResultType.ElectricalLoad.ToFullString(), TPDSummary.SummariseAnnualResult(this, SystemsResultType.ElectricalLoad, true, TasConv.UnitType.typeElectricalEnergyLarge) },
            };
        }
    }
}
