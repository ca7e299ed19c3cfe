/*
 * Produces the property and annual-result rows for an ice storage chiller report, reading every
 * value through the wrapped COM component. Both methods branch on IsWaterSource. Water-source
 * units report two circuits, each with its own pressure drop and flow temperature difference, plus
 * motor efficiency. Other units report a single circuit, a condenser fan load property and an
 * annual fan load result. Labels come from RM resource strings, and TPDSummary helpers format the
 * values.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using System;
using System.Collections.Generic;
using System.Text;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class IceStorageChillerReport : IceStorageChiller, ITPDComponentForReports
    {
        /// <summary>
        /// Wraps the same COM object, cast to TPD.IceStorageChiller. The cast throws
        /// InvalidCastException if the object is of another type.
        /// </summary>
        public IceStorageChillerReport(IceStorageChiller component) : base((TPD.IceStorageChiller)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            // The collection initializer calls Add, so two identical keys here would throw
            // ArgumentException at construction. Rows added later use the indexer and overwrite
            // instead.
            var propertyDict = new Dictionary<string, string>
            {
                //Common/General

                {RM.GetString("Component_Schedule"), TPDSummary.SummariseSchedule(Schedule) },

                {RM.GetString("Component_FuelSource"),
                    TPDSummary.SummariseFuelSource(GetFuelSource(1))},

                { RM.GetString("Component_FanFuelSource"),
                    TPDSummary.SummariseFuelSource(GetFuelSource(2))},

                {RM.GetString("Component_AncillaryFuelSource"),
                    TPDSummary.SummariseFuelSource(GetFuelSource(1))},

            };

            if (IsWaterSource)
            {
                // Each circuit's pressure drop is summarised with that circuit's own capacity and
                // a "(1)" or "(2)" suffix argument. The key the helper returns becomes the row
                // label.
                var pressureDropC1 = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop1, Capacity1, "(1)");
                propertyDict[pressureDropC1.Key] = pressureDropC1.Value;

                var pressureDropC2 = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop2, Capacity2, "(2)");
                propertyDict[pressureDropC2.Key] = pressureDropC2.Value;

                // Both circuit temperature differences use the zero-aware conversion helper, as
                // the single-circuit branch does.
                propertyDict[RM.GetString("Component_DesignFlowDeltaT1")] =
                    TPDSummary.ConvertDoubleForReportWith0ReturningStringNone(DesignDeltaT1, TasConv.UnitType.typeTemperatureRange);

                propertyDict[RM.GetString("Component_DesignFlowDeltaT2")] =
                    TPDSummary.ConvertDoubleForReportWith0ReturningStringNone(DesignDeltaT2, TasConv.UnitType.typeTemperatureRange);
            }
            else
            {
                // Single-circuit units use the circuit 1 values with no suffix argument. Trailing
                // spaces are trimmed from the returned key before it is used as the label.
                var pressureDrop = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop1, Capacity1
                    );
                propertyDict[pressureDrop.Key.TrimEnd(' ')] = pressureDrop.Value;

                propertyDict[RM.GetString("Component_DesignFlowDeltaT")] =
                  TPDSummary.ConvertDoubleForReportWith0ReturningStringNone(DesignDeltaT1, TasConv.UnitType.typeTemperatureRange);
            }

            // The setpoint row passes the component itself, a profile and the index 1 to the
            // controller-aware helper, unlike the plain profile rows that follow.
            propertyDict[RM.GetString("Component_Setpoint")] =
                TPDSummary.SummariseProfileDataWithController(this, Setpoint, 1, TasConv.UnitType.typeTemperature);

            propertyDict[RM.GetString("Component_Efficiency")] =
                TPDSummary.SummariseProfileData(Efficiency, TasConv.UnitType.typeDimensionless);

            propertyDict[RM.GetString("Component_IceMakingEff")] =
                TPDSummary.SummariseProfileData(IceMakingEfficiency, TasConv.UnitType.typeDimensionless);

            propertyDict[RM.GetString("Component_Duty")] =
               TPDSummary.SummariseSizedVariable(Duty, TasConv.UnitType.typeThermalPowerLarge, false);

            // Duty and ice capacity are both sized variables, reported in large thermal power
            // units with the same false flag.
            propertyDict[RM.GetString("Component_IceCapacity")] =
                TPDSummary.SummariseSizedVariable(IceCapacity, TasConv.UnitType.typeThermalPowerLarge, false);

            propertyDict[RM.GetString("Component_InitialIceReserve")] =
                TPDSummary.ConvertDoubleForReport(InitialIceReserve, TasConv.UnitType.typePercentage);

            // Ice cooling and ice making each have a schedule, fetched on each call and summarised
            // the same way as the main Schedule.
            propertyDict[RM.GetString("Component_CoolingWithIce")] =
                TPDSummary.SummariseSchedule(GetIceCoolingSchedule());

            propertyDict[RM.GetString("Component_MakingIce")] =
                TPDSummary.SummariseSchedule(GetIceMakingSchedule());

            // This second IsWaterSource branch chooses between a motor efficiency row for
            // water-source units and, for the rest, a condenser fan load row shown under the extra
            // fan load label.
            if (IsWaterSource) {
                propertyDict[RM.GetString("Component_MotorEfficiency")] =
                     TPDSummary.SummariseProfileData(MotorEfficiency, TasConv.UnitType.typePercentage);
            }
            else {
                propertyDict[RM.GetString("Component_ExtraFanLoad")] =
                    TPDSummary.SummariseProfileData(CondenserFanLoad, TasConv.UnitType.typeElectricalPower);
            }

            propertyDict[RM.GetString("Component_AncillaryLoad")] =
                TPDSummary.SummariseProfileData(AncillaryLoad, TasConv.UnitType.typeElectricalPower);


            return propertyDict;
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            // Every row requests the annual value with the same true flag. Cooling demand uses
            // thermal energy units and the others use electrical energy units.
            var resultDict = new Dictionary<string, string>
            {
                { SystemsResultType.CoolingDemand.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.CoolingDemand, true, TasConv.UnitType.typeThermalEnergyLarge)},

                { SystemsResultType.TotalConsumption.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.TotalConsumption, true, TasConv.UnitType.typeElectricalEnergyLarge)},

                { SystemsResultType.WaterCooling.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.WaterCooling, true, TasConv.UnitType.typeElectricalEnergyLarge)},

                { SystemsResultType.CompressorLoad.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.CompressorLoad, true, TasConv.UnitType.typeElectricalEnergyLarge)},

                { SystemsResultType.AncillaryLoad.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.AncillaryLoad, true, TasConv.UnitType.typeElectricalEnergyLarge)},
            };

            // Fan load is added only for units that are not water-source, matching the condenser
            // fan load property row above.
            if (!IsWaterSource)
            {
                resultDict[SystemsResultType.FanLoad.ToFullString()] =
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.FanLoad, true, TasConv.UnitType.typeElectricalEnergyLarge);
            }

            return resultDict;

        }
    }
}
