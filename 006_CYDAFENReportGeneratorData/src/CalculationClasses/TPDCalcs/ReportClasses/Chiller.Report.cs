/*
 * Summarises a chiller for the report: its inputs through TPDSummary helpers, and its annual
 * results with a consumption breakdown chosen by whether it is a direct absorption chiller. The
 * constructor reuses the wrapped chiller's COM object, cast to TPD.Chiller, and both methods read
 * from it.
 */
using System;
using System.Collections.Generic;
using System.Text;
using CYDAFEN.ReportGenerator.Data;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.Enums;
using TasConv;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class ChillerReport :
        CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.Chiller, ITPDComponentForReports
    {
        /// <summary>
        /// An InvalidCastException results if the wrapped COM object is not a TPD.Chiller.
        /// </summary>
        public ChillerReport(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.Chiller component) : base((TPD.Chiller)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            Dictionary<string, string> retProps = new Dictionary<string, string>()
            {
                [RM.GetString("Component_Schedule")] = TPDSummary.SummariseSchedule(Schedule),
                [RM.GetString("Component_FuelSource")] = TPDSummary.SummariseFuelSource(GetFuelSource(1)),
                [RM.GetString("Component_FanFuelSource")] = TPDSummary.SummariseFuelSource(GetFuelSource(2))
            };
            KeyValuePair<string, string> pdItem = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop, Capacity, "");
            // Any trailing spaces are trimmed from the pressure-drop label before it is used as a
            // key. The key can therefore differ from the untrimmed key the boiler report stores
            // whenever the helper ends the label with a space.
            retProps[pdItem.Key.TrimEnd(' ')] = pdItem.Value;
            retProps[RM.GetString("Component_DesignFlowDeltaT")] = TPDSummary.ConvertDoubleForReportWith0ReturningStringNone(DesignDeltaT, UnitType.typeTemperatureRange);
            retProps[RM.GetString("Component_Setpoint")] = TPDSummary.SummariseProfileDataWithController(this, Setpoint, 1, UnitType.typeTemperature);
            retProps[RM.GetString("Component_Efficiency")] = TPDSummary.SummariseProfileData(Efficiency, UnitType.typeDimensionless);
            retProps[RM.GetString("Component_Duty")] = TPDSummary.SummariseSizedVariable(Duty, UnitType.typeThermalPowerLarge, false);
            retProps[RM.GetString("Component_ExtraFanLoad")] = TPDSummary.SummariseProfileData(CondenserFanLoad, UnitType.typeElectricalPower);
            return retProps;
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            Dictionary<string, string> retProps = new Dictionary<string, string>()
            {
                [SystemsResultType.CoolingDemand.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.CoolingDemand, true, UnitType.typeThermalEnergyLarge),
                [SystemsResultType.TotalConsumption.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.TotalConsumption, true, UnitType.typeThermalEnergyLarge)
            };

            // Direct absorption chillers report primary consumption, passing false where the other
            // rows pass true. Every other chiller reports compressor load instead, so exactly one
            // of the two rows appears.
            if (IsDirectAbsChiller)
            {
                retProps[SystemsResultType.PrimaryConsumption.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.PrimaryConsumption, false, UnitType.typeThermalEnergyLarge);
            }
            else
            {
                retProps[SystemsResultType.CompressorLoad.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.CompressorLoad, true, UnitType.typeThermalEnergyLarge);
            }
            // Fan load is added for both kinds of chiller, after the branch.
            retProps[SystemsResultType.FanLoad.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.FanLoad, true, UnitType.typeThermalEnergyLarge);

            return retProps;
        }
    }
}
