/*
 * Builds the report tables for a dry cooler plant component. GetPropertySummary starts from the
 * schedule and two fuel sources, then adds rows step by step whose presence depends on the
 * cooler's state: the exchanger calculation method, whether the maximum air flow is sized, the
 * source of the design dry-bulb temperature, evaporative pre-cooling and water heating. Rows after
 * the initializer are written through the indexer, so a later row with a label already present
 * replaces the earlier value instead of throwing. GetResultsSummary returns annual heat rejected,
 * total consumption, fan load and ancillary load.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using TasConv;
using static CYDAFEN.ReportGenerator.Data.HelperMethods.RM;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class DryCoolerReport : DryCooler, ITPDComponentForReports
    {
        /// <summary>
        /// Wraps the same underlying TPD.DryCooler object as the given component; the cast throws
        /// InvalidCastException for any other type.
        /// </summary>
        public DryCoolerReport(DryCooler component) : base((TPD.DryCooler)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            // Fuel source index 1 is labelled as the fan source and index 2 as the ancillary
            // source.
            var summary = new Dictionary<string, string>
            {
                {GetString("Component_Schedule"), TPDSummary.SummariseSchedule(Schedule)},
                {GetString("Component_FanFuelSource"), TPDSummary.SummariseFuelSource(GetFuelSource(1))},
                {GetString("Component_AncillaryFuelSource"), TPDSummary.SummariseFuelSource(GetFuelSource(2))}
            };

            // The helper returns a whole key/value pair, so both the row's label and its text come
            // from it, built from the design pressure drop and the capacity.
            var designPressureDrop = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop, Capacity, "");
            summary[designPressureDrop.Key] = designPressureDrop.Value;

            // The cooling setpoint is summarised with controller index 1, while the heating
            // setpoint further down uses the plain profile summary without a controller.
            summary[GetString("Component_CoolingSetpoint")] =
                TPDSummary.SummariseProfileDataWithController(this, CoolingSetpoint, 1, UnitType.typeTemperature);

            summary[GetString("Component_VariableSpeedFans")] = TPDSummary.ReportStringYesNo(VariableFans);
            summary[GetString("Component_FanSFP")] = TPDSummary.SummariseProfileData(FanSFP, UnitType.typeSFP);

            // Only the efficiency and NTU methods add rows; any other calculation method adds no
            // method row and no exchanger details.
            if (DryCoolerExchType == TPD.tpdExchangerCalcMethod.tpdExchangerCalcEfficiency)
            {
                summary[GetString("Component_CalcMethod")] = GetString("Component_Efficiency");
                summary[GetString("Component_ExchangerEfficiency")] = TPDSummary.SummariseProfileData(Efficiency, UnitType.typeDimensionless);
            }
            else if (DryCoolerExchType == TPD.tpdExchangerCalcMethod.tpdExchangerCalcNTU)
            {
                summary[GetString("Component_CalcMethod")] = GetString("Component_NTUMethod");
                summary[GetString("Component_HeatTransferSurfaceArea")] = TPDSummary.ConvertDoubleForReport(HeatTransSurfArea, UnitType.typeArea);
                summary[GetString("Component_HeatTransferCoe")] = TPDSummary.ConvertDoubleForReport(HeatTransCoeff, UnitType.typeConductance);
                summary[GetString("Component_ExchangerType")] = ExchangerType.ToFullString();
            }

            summary[GetString("Component_MaxAirFlowRate")] = TPDSummary.SummariseSizedVariable(MaxFlowRate, UnitType.typeVolumeFlowRate, true);
            summary[GetString("Component_MinAirFlowRate")] = TPDSummary.ConvertDoubleForReport(MinAirFlowRate, UnitType.typeVolumeFlowRate);

            // Design rows apply only while the maximum air flow is set to be sized or has been
            // sized. A fixed maximum flow skips the minimum ratio, design water flow, design
            // dry-bulb and design range rows.
            if (MaxFlowRate.Type == TPD.tpdSizedVariable.tpdSizedVariableSize ||
                MaxFlowRate.Type == TPD.tpdSizedVariable.tpdSizedVariableSizeDone)
            {
                summary[GetString("Component_MinAirFlowSizeRatio")] = TPDSummary.ConvertDoubleForReport(MinAFRRatio, UnitType.typeDimensionless);

                // When the design water flow is sized from the pump, a fixed label is shown
                // instead of the stored water flow value.
                if (DesignWaterFlowSizingFromPump)
                {
                    summary[GetString("Component_DesignWaterFlowRate")] = GetString("Component_AsPumpDesignFlowRate");
                }
                else
                {
                    summary[GetString("Component_DesignWaterFlowRate")] = TPDSummary.ConvertDoubleForReport(
                        DesignWaterFlowRate, UnitType.typeVolumeFlowRate);
                }

                // Converted once because every dry-bulb source branch below reuses it; for
                // example, with the peak-external source the row reads the peak-external label, a
                // space, then this text.
                var designExternalDbText = TPDSummary.ConvertDoubleForReport(DesignExternalDB, UnitType.typeTemperature);

                if (DesignExternalDBSource == CYDAFEN.ReportGenerator.Data.Enums.DesignExternalDBSource.Value)
                {
                    summary[GetString("Component_DesignDrybulbTemperature")] = designExternalDbText;
                }
                else if (DesignExternalDBSource == CYDAFEN.ReportGenerator.Data.Enums.DesignExternalDBSource.PeakExternal)
                {
                    summary[GetString("Component_DesignDrybulbTemperature")] =
                        GetString("Component_PeakExternalTemperature") + " " + designExternalDbText;
                }
                else
                {
                    // Any source other than a fixed value or peak external is reported as maximum
                    // operating temperature, and only this case adds the limiting dry-bulb row.
                    summary[GetString("Component_DesignDrybulbTemperature")] =
                        GetString("Component_MaxOperatingTemperature") + " " + designExternalDbText;
                    summary[GetString("Component_LimitingDrybulb")] =
                        TPDSummary.ConvertDoubleForReport(LimitingDB, UnitType.typeTemperature);
                }

                summary[GetString("Component_DesignRange")] = TPDSummary.ConvertDoubleForReport(DesignRange, UnitType.typeTemperatureRange);
            }

            summary[GetString("Component_MinimumCoolingSetpointDeltaT")] =
                TPDSummary.ConvertDoubleForReport(MinSetPDeltaTCooling, UnitType.typeTemperatureRange);

            summary[GetString("Component_UseEvaporativePreCooling")] = TPDSummary.ReportStringYesNo(HasPreCooling);

            // The effectiveness and water flow capacity rows exist only with pre-cooling on; the
            // yes/no row above is written either way.
            if (HasPreCooling)
            {
                summary[GetString("Component_Effectiveness")] = TPDSummary.SummariseProfileData(PreCoolEffectiveness, UnitType.typeDimensionless);
                summary[GetString("Component_WaterFlowCapacity")] = TPDSummary.SummariseSizedVariable(PreCoolWaterFlowCap, UnitType.typeMassFlowRateSmall, true);
            }

            summary[GetString("Component_AllowWaterHeating")] = TPDSummary.ReportStringYesNo(AllowHeating);

            // The heating setpoint and heating delta-T rows appear only when water heating is
            // allowed.
            if (AllowHeating)
            {
                summary[GetString("Component_HeatingSetpoint")] =
                    TPDSummary.SummariseProfileData(HeatingSetpoint, UnitType.typeTemperature);

                summary[GetString("Component_MinimumHeatingSetpointDeltaT")] =
                    TPDSummary.ConvertDoubleForReport(MinSetPDeltaTHeating, UnitType.typeTemperatureRange);
            }

            summary[GetString("Component_AncillaryLoad")] = TPDSummary.SummariseProfileData(AncillaryLoad, UnitType.typeElectricalPower);

            return summary;
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            var summary = new Dictionary<string, string>
            {
                {
                    SystemsResultType.HeatRejected.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.HeatRejected, true, UnitType.typeThermalEnergyLarge)
                },
                {
                    SystemsResultType.TotalConsumption.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.TotalConsumption, true, UnitType.typeElectricalEnergyLarge)
                },
                {
                    SystemsResultType.FanLoad.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.FanLoad, true, UnitType.typeElectricalEnergyLarge)
                },
                {
                    SystemsResultType.AncillaryLoad.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.AncillaryLoad, true, UnitType.typeElectricalEnergyLarge)
                }
            };

            return summary;
        }
        
    }
}
