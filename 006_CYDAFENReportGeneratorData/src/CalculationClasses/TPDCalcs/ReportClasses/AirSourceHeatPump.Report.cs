/*
 * Builds report text for an air-source heat pump. Which inputs are shown depends on its heat pump
 * type and on whether its cooling capacity is a fixed value or sized. GetPropertySummary starts
 * with the schedule and three fuel-source slots, then adds rows gated on those two settings.
 * GetResultsSummary returns six annual totals. Both methods read from the COM object that the
 * constructor takes over from the wrapped component.
 */
using System;
using System.Collections.Generic;
using System.Text;
using CYDAFEN.ReportGenerator.Data;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.Enums;
using TasConv;
using TPD;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class AirSourceHeatPumpReport :
        CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.AirSourceHeatPump, ITPDComponentForReports
    {
        /// <summary>
        /// The wrapped component's COM object must be a TPD.AirSourceHeatPump, or the cast throws.
        /// </summary>
        public AirSourceHeatPumpReport(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.AirSourceHeatPump component) : base((TPD.AirSourceHeatPump)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            // Index initializers write through the indexer, so fuel-source slots 1, 2 and 3 become
            // the main, fan and ancillary fuel rows in that order.
            Dictionary<string, string> retProps = new Dictionary<string, string>()
            {
                [RM.GetString("Component_Schedule")] = TPDSummary.SummariseSchedule(Schedule),
                [RM.GetString("Component_FuelSource")] = TPDSummary.SummariseFuelSource(GetFuelSource(1)),
                [RM.GetString("Component_FanFuelSource")] = TPDSummary.SummariseFuelSource(GetFuelSource(2)),
                [RM.GetString("Component_AncillaryFuelSource")] = TPDSummary.SummariseFuelSource(GetFuelSource(3))
            };

            // The heat pump type row is written for every type, before the type checks below.
            retProps[RM.GetString("Component_HeatPumpType")] = HeatPumpType.ToFullString();

            // Exchange demand factors are shown only for plain VRF, while the per-port consumption
            // rows below also cover the two BC variants. For example, a tpdHeatPumpVRFBC unit gets
            // port consumption rows but no demand factor rows.
            if (HeatPumpType == tpdHeatPumpType.tpdHeatPumpVRF)
            {
                retProps[RM.GetString("Component_ExchangeDemandFactorCool")] = TPDSummary.ConvertDoubleForReport(ADFCoolMode, UnitType.typeDimensionless);
                retProps[RM.GetString("Component_ExchangeDemandFactorHeat")] = TPDSummary.ConvertDoubleForReport(ADFHeatMode, UnitType.typeDimensionless);
            }

            if (HeatPumpType == tpdHeatPumpType.tpdHeatPumpVRF || HeatPumpType == tpdHeatPumpType.tpdHeatPumpVRFBC || HeatPumpType == tpdHeatPumpType.tpdHeatPumpHVRFBC)
            {
                retProps[RM.GetString("Component_ConsumptionPerPortCooling")] = TPDSummary.ConvertDoubleForReport(PowCoolPort, UnitType.typeElectricalPower);
                retProps[RM.GetString("Component_ConsumptionPerPortHeating")] = TPDSummary.ConvertDoubleForReport(PowHeatPort, UnitType.typeElectricalPower);
            }

            // The Duty row only states whether the cooling capacity is a fixed value or sized; the
            // capacity figures themselves follow as profile summaries.
            if (CoolingCapacity.Type == tpdSizedVariable.tpdSizedVariableValue)
            {
                retProps[RM.GetString("Component_Duty")] = RM.GetString("Component_Value");
            }
            else
            {
                retProps[RM.GetString("Component_Duty")] = RM.GetString("Component_Sized");
            }

            retProps[RM.GetString("Component_CoolingDuty")] = TPDSummary.SummariseProfileData(CoolingCapacity, UnitType.typeThermalPower);
            retProps[RM.GetString("Component_HeatingDuty")] = TPDSummary.SummariseProfileData(HeatingCapacity, UnitType.typeThermalPower);
            retProps[RM.GetString("Component_CoolingPower")] = TPDSummary.SummariseProfileData(CoolingPower, UnitType.typeElectricalPower);
            retProps[RM.GetString("Component_HeatingPower")] = TPDSummary.SummariseProfileData(HeatingPower, UnitType.typeElectricalPower);
            retProps[RM.GetString("Component_ExtraFanLoad")] = TPDSummary.SummariseProfileData(CondenserFanLoad, UnitType.typeElectricalPower);

            // The duty ratio and energy-input ratios are listed only when cooling capacity is not
            // a fixed value, matching the Sized label written above.
            if (CoolingCapacity.Type != tpdSizedVariable.tpdSizedVariableValue)
            {
                retProps[RM.GetString("Component_HeatingCoolingDutyRatio")] = TPDSummary.SummariseHPHeatCoolDutyRatio(HeatCoolDutyRatio);
                retProps[RM.GetString("Component_CoolingEnergyInputRatio")] = TPDSummary.ConvertDoubleForReport(CoolCapPowRatio, UnitType.typeDimensionless);
                retProps[RM.GetString("Component_HeatingEnergyInputRatio")] = TPDSummary.ConvertDoubleForReport(HeatCapPowRatio, UnitType.typeDimensionless);
                retProps[RM.GetString("Component_FanLoadDutyRatio")] = TPDSummary.ConvertDoubleForReport(MaxDemFanRatio, UnitType.typeDimensionless);
            }

            // Standby power is a single number converted directly, unlike the profile-based loads
            // around it.
            retProps[RM.GetString("Component_StandbyPower")] = TPDSummary.ConvertDoubleForReport(StandbyPower, UnitType.typeElectricalPower);
            retProps[RM.GetString("Component_AncillaryLoad")] = TPDSummary.SummariseProfileData(AncillaryLoad, UnitType.typeElectricalPower);

            return retProps;

        }

        public Dictionary<string, string> GetResultsSummary()
        {
            Dictionary<string, string> retProps = new Dictionary<string, string>();
            // Heating and cooling demand use thermal energy units. Total consumption and its
            // compressor, fan and ancillary parts use electrical energy units.
            retProps[SystemsResultType.HeatingDemand.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.HeatingDemand, true, UnitType.typeThermalEnergyLarge);
            retProps[SystemsResultType.CoolingDemand.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.CoolingDemand, true, UnitType.typeThermalEnergyLarge);
            retProps[SystemsResultType.TotalConsumption.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.TotalConsumption, true, UnitType.typeElectricalEnergyLarge);
            retProps[SystemsResultType.CompressorLoad.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.CompressorLoad, true, UnitType.typeElectricalEnergyLarge);
            retProps[SystemsResultType.FanLoad.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.FanLoad, true, UnitType.typeElectricalEnergyLarge);
            retProps[SystemsResultType.AncillaryLoad.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.AncillaryLoad, true, UnitType.typeElectricalEnergyLarge);
            return retProps;
        }
    }
}
