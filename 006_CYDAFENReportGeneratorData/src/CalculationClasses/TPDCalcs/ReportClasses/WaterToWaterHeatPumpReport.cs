/*
 * Wraps a water-to-water heat pump for reports, covering both its heating and cooling sides.
 * GetPropertySummary lists the schedule, fuel sources, and loop (1) and (2) pressure drops and
 * delta-Ts. It then lists separate heating and cooling setpoints, efficiencies and duties,
 * followed by motor efficiency and ancillary load. GetResultsSummary returns five annual results
 * in one initializer.
 */
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class WaterToWaterHeatPumpReport : WaterToWaterHeatPump, ITPDComponentForReports
    {
        /// <summary>
        /// The cast throws InvalidCastException if COMComponent is not a TPD.WaterToWaterHeatPump.
        /// </summary>
        public WaterToWaterHeatPumpReport(WaterToWaterHeatPump component) : base((TPD.WaterToWaterHeatPump)component.COMComponent) { }


        public Dictionary<string, string> GetPropertySummary()
        {
            // The collection initializer uses Add, so the schedule and fuel-source labels must be
            // distinct, while later rows written by indexer overwrite any repeat.
            Dictionary<string, string> dict = new Dictionary<string, string>
            {
                {RM.GetString("Component_Schedule"),  TPDSummary.SummariseSchedule(Schedule)},
                {RM.GetString("Component_FuelSource"), TPDSummary.SummariseFuelSource(GetFuelSource(1)) },
                {RM.GetString("Component_AncillaryFuelSource"), TPDSummary.SummariseFuelSource(GetFuelSource(2)) },
            };

            // The two calls differ in suffix and in which loop's drop and capacity they pass; a
            // repeated returned key would let loop (2) replace loop (1).
            var keyMeasureValuePair = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop1, Capacity1, "(1)");
            dict[keyMeasureValuePair.Key] = keyMeasureValuePair.Value;

            keyMeasureValuePair = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop2, Capacity2, "(2)");
            dict[keyMeasureValuePair.Key] = keyMeasureValuePair.Value;

            // Delta-T rows go through ConvertDoubleForReportWith0ReturningStringNone rather than
            // ConvertDoubleForReport, as in the chiller report.
            dict[RM.GetString("Component_DesignFlowDeltaT1")] = TPDSummary.ConvertDoubleForReportWith0ReturningStringNone(this.DesignDeltaT1, TasConv.UnitType.typeTemperatureRange);
            dict[RM.GetString("Component_DesignFlowDeltaT2")] = TPDSummary.ConvertDoubleForReportWith0ReturningStringNone(this.DesignDeltaT2, TasConv.UnitType.typeTemperatureRange);


            // The heating setpoint is summarised with the controller at index 2 and the cooling
            // setpoint with index 1; swapping these would pair each profile with the other side's
            // controller.
            dict[RM.GetString("Component_HeatingSetpoint")] = TPDSummary.SummariseProfileDataWithController(this,
                this.HeatingSetpoint, 2, TasConv.UnitType.typeTemperature);
            dict[RM.GetString("Component_CoolingSetpoint")] = TPDSummary.SummariseProfileDataWithController(this,
                this.CoolingSetpoint, 1, TasConv.UnitType.typeTemperature);


            dict[RM.GetString("Component_HeatingEfficiency")] = TPDSummary.SummariseProfileData(this.HeatingEfficiency, TasConv.UnitType.typeDimensionless);
            dict[RM.GetString("Component_CoolingEfficiency")] = TPDSummary.SummariseProfileData(this.CoolingEfficiency, TasConv.UnitType.typeDimensionless);
            dict[RM.GetString("Component_HeatingDuty")] = TPDSummary.SummariseSizedVariable(this.HeatingDuty, TasConv.UnitType.typeThermalPowerLarge, notDuty: false);
            dict[RM.GetString("Component_CoolingDuty")] = TPDSummary.SummariseSizedVariable(this.CoolingDuty, TasConv.UnitType.typeThermalPowerLarge, notDuty: false);

            // Motor efficiency is always listed here, unlike the chiller report, where absorption
            // machines omit it.
            dict[RM.GetString("Component_MotorEfficiency")] = TPDSummary.SummariseProfileData(this.MotorEfficiency, TasConv.UnitType.typePercentage);

            dict[RM.GetString("Component_AncillaryLoad")] = TPDSummary.SummariseProfileData(this.AncillaryLoad, TasConv.UnitType.typeElectricalPower);

            return dict;
        }

        public Dictionary<string,string> GetResultsSummary()
        {
            // Demands use the thermal energy unit type, while total consumption, compressor load
            // and ancillary load use the electrical one. The initializer uses Add, so a repeated
            // ToFullString text throws ArgumentException.
            return new Dictionary<string, string>
            {
                { SystemsResultType.HeatingDemand.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this as PlantComponent, SystemsResultType.HeatingDemand, turnIntoKWH: true, TasConv.UnitType.typeThermalEnergyLarge) },

                { SystemsResultType.CoolingDemand.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this as PlantComponent, SystemsResultType.CoolingDemand, turnIntoKWH: true, TasConv.UnitType.typeThermalEnergyLarge) },
                
                {SystemsResultType.TotalConsumption.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this as PlantComponent, SystemsResultType.TotalConsumption, turnIntoKWH: true, TasConv.UnitType.typeElectricalEnergyLarge) },

                {SystemsResultType.CompressorLoad.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this as PlantComponent, SystemsResultType.CompressorLoad, turnIntoKWH: true, TasConv.UnitType.typeElectricalEnergyLarge) },

                {SystemsResultType.AncillaryLoad.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this as PlantComponent, SystemsResultType.AncillaryLoad, turnIntoKWH: true, TasConv.UnitType.typeElectricalEnergyLarge) },
            };
        }
    }
}
