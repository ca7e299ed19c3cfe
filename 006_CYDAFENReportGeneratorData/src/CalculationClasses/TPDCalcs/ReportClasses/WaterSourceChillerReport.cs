/*
 * Wraps a water-source chiller for reports. GetPropertySummary lists the schedule, the main and
 * ancillary fuel sources, the pressure drops and flow delta-Ts for loops (1) and (2), and the
 * setpoint, efficiency and duty. It then adds rows that depend on whether the unit is a direct
 * absorption chiller and on its free-cooling and exchanger settings. GetResultsSummary gives
 * annual demand and consumption, then either primary consumption or compressor load depending on
 * the same absorption flag, and finally ancillary load.
 */
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class WaterSourceChillerReport : WaterSourceChiller, ITPDComponentForReports
    {
        public WaterSourceChillerReport(WaterSourceChiller component) : base((TPD.WaterSourceChiller)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            // The initializer uses Add, so these three labels must be distinct; later rows use the
            // indexer and overwrite silently.
            Dictionary<string, string> dict = new Dictionary<string, string>
            {
                { RM.GetString("Component_Schedule"), TPDSummary.SummariseSchedule(Schedule)},
                { RM.GetString("Component_FuelSource"), TPDSummary.SummariseFuelSource(this.GetFuelSource(1)) },
                { RM.GetString("Component_AncillaryFuelSource"), TPDSummary.SummariseFuelSource(this.GetFuelSource(2)) },
            };

            // Loop (1) and (2) drops are written by key; if both calls returned the same key, loop
            // (2) would replace loop (1).
            var  keyMeasureValuePair= TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop1, Capacity1, "(1)");
            dict[keyMeasureValuePair.Key] = keyMeasureValuePair.Value;

            keyMeasureValuePair = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop2, Capacity2, "(2)");
            dict[keyMeasureValuePair.Key] = keyMeasureValuePair.Value;

            dict[RM.GetString("Component_DesignFlowDeltaT1")] = TPDSummary.ConvertDoubleForReportWith0ReturningStringNone(this.DesignDeltaT1, TasConv.UnitType.typeTemperatureRange);
            dict[RM.GetString("Component_DesignFlowDeltaT2")] = TPDSummary.ConvertDoubleForReportWith0ReturningStringNone(this.DesignDeltaT2, TasConv.UnitType.typeTemperatureRange);


            dict[RM.GetString("Component_Setpoint")] = TPDSummary.SummariseProfileDataWithController(this,
                this.Setpoint, 1, TasConv.UnitType.typeTemperature);

            dict[RM.GetString("Component_Efficiency")] = TPDSummary.SummariseProfileData(this.Efficiency, TasConv.UnitType.typeDimensionless);
            dict[RM.GetString("Component_Duty")] = TPDSummary.SummariseSizedVariable(this.Duty, TasConv.UnitType.typeThermalPowerLarge, notDuty: false);
            
            // Direct absorption chillers get no motor efficiency row; the same flag later picks
            // primary consumption over compressor load in the results.
            if(!this.IsDirectAbsChiller)
            {
                dict[RM.GetString("Component_MotorEfficiency")] = TPDSummary.SummariseProfileData(this.MotorEfficiency, TasConv.UnitType.typePercentage);
            }

            dict[RM.GetString("Component_FreeCooling")] = this.FreeCoolingType.ToFullString();

            // Exchanger rows are added only when free cooling is on. An exchanger method other
            // than efficiency or NTU adds no calc-method row at all.
            if(this.FreeCoolingType != TPD.tpdFreeCoolingType.tpdFreeCoolingNone)
            {
                if (this.ExchCalcType == TPD.tpdExchangerCalcMethod.tpdExchangerCalcEfficiency)
                {
                    dict[RM.GetString("Component_CalcMethod")] = RM.GetString("Component_Efficiency");
                    dict[RM.GetString("Component_ExchangerEfficiency")] = TPDSummary.SummariseProfileData(this.ExchangerEfficiency, TasConv.UnitType.typeDimensionless);
                }
                else if (this.ExchCalcType == TPD.tpdExchangerCalcMethod.tpdExchangerCalcNTU)
                {
                    // The NTU method reports surface area, heat-transfer coefficient and exchanger
                    // type instead of a single efficiency profile.
                    dict[RM.GetString("Component_CalcMethod")] = RM.GetString("Component_NTUMethod");

                    dict[RM.GetString("Component_HeatTransferSurfaceArea")] = TPDSummary.ConvertDoubleForReport(this.HeatTransSurfArea, TasConv.UnitType.typeArea);
                    dict[RM.GetString("Component_HeatTransferCoe")] = TPDSummary.ConvertDoubleForReport(this.HeatTransCoeff, TasConv.UnitType.typeConductance);
                    dict[RM.GetString("Component_ExchangerType")] = this.ExchangerType.ToFullString();

                }
            }

            // Ancillary load is written last, after any free-cooling rows, and appears whatever
            // the chiller type.
            dict[RM.GetString("Component_AncillaryLoad")] = TPDSummary.SummariseProfileData(this.AncillaryLoad, TasConv.UnitType.typeElectricalPower);

            return dict;
            
        }

        public Dictionary<string,string> GetResultsSummary()
        {
            var resDict = new Dictionary<string, string>
            {
                { SystemsResultType.CoolingDemand.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this as PlantComponent, SystemsResultType.CoolingDemand, turnIntoKWH: true, TasConv.UnitType.typeThermalEnergyLarge) },

                {SystemsResultType.TotalConsumption.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this as PlantComponent, SystemsResultType.TotalConsumption, turnIntoKWH: true, TasConv.UnitType.typeThermalEnergyLarge) },
            };

            // Direct absorption chillers report primary consumption with turnIntoKWH false; other
            // chillers report compressor load with it true. Either way the row is added by indexer
            // after the initializer rows, so a matching key would overwrite rather than throw.
            if (this.IsDirectAbsChiller)
            {
                resDict[SystemsResultType.PrimaryConsumption.ToFullString()]
                    = TPDSummary.SummariseAnnualResult(this as PlantComponent, SystemsResultType.PrimaryConsumption,
                        turnIntoKWH: false, TasConv.UnitType.typeThermalEnergyLarge);
            }
            else
            {
                resDict[SystemsResultType.CompressorLoad.ToFullString()]
                    = TPDSummary.SummariseAnnualResult(this as PlantComponent, SystemsResultType.CompressorLoad,
                        turnIntoKWH: true, TasConv.UnitType.typeThermalEnergyLarge);
            }

            // Ancillary load uses the thermal energy unit type like the other rows here, not an
            // electrical one.
            resDict[SystemsResultType.AncillaryLoad.ToFullString()]
                = TPDSummary.SummariseAnnualResult(this as PlantComponent, SystemsResultType.AncillaryLoad,
                    turnIntoKWH: true, TasConv.UnitType.typeThermalEnergyLarge);

            return resDict;
        }
    }
}
