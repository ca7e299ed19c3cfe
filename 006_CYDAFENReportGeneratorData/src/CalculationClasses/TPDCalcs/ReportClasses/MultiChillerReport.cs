/*
 * Builds report rows for a single chiller within a multi-chiller component. Schedule, pressure
 * drop, setpoint, sequence and total duty are read from the component and do not depend on the
 * chiller number. Percentage share, fuel sources, efficiency, condenser fan load and annual
 * results are selected by chillerNo. Each per-chiller method checks its number first, and the
 * interface methods always report chiller 1.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using System;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class MultiChillerReport : MultiChiller, ITPDComponentForReports
    {
        public MultiChillerReport(MultiChiller component) : base((TPD.MultiChiller)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            // Reports chiller 1 only; other chillers need GetPropertySummaryForChiller. This
            // throws ArgumentException if Multiplicity is below 1.
            return GetPropertySummaryForChiller(1);
        }

        public Dictionary<string, string> GetPropertySummaryForChiller(int chillerNo)
        {
            // The check runs before any property is read, so an out-of-range number throws before
            // a dictionary exists.
            CheckChillerNoValid(chillerNo);

            var propertyDict = new Dictionary<string, string>
            {
                {RM.GetString("Component_Schedule"), TPDSummary.SummariseSchedule(Schedule) },
            };

            var design = TPDSummary.SummariseDesignPressureDrop(
                DesignPressureDrop, Capacity);
            // Trailing spaces are trimmed from the helper's pressure-drop key before it is used as
            // the label.
            propertyDict[design.Key.TrimEnd(' ')] = design.Value;

            propertyDict[RM.GetString("Component_DesignFlowDeltaT")] 
                = TPDSummary.ConvertDoubleForReportWith0ReturningStringNone(DesignDeltaT,
                TasConv.UnitType.typeTemperatureRange);

            propertyDict[RM.GetString("Component_Setpoint")] =
                TPDSummary.SummariseProfileDataWithController(this, Setpoint, 1, TasConv.UnitType.typeTemperature);

            propertyDict[RM.GetString("Component_Sequence")] = Sequence.ToFullString();

            propertyDict[RM.GetString("Component_TotalMultiChillerDuty")] =
                TPDSummary.SummariseSizedVariable(Duty, TasConv.UnitType.typeThermalPowerLarge, false);

            // The chiller's share of the total duty is reported as a percentage alongside the
            // total duty row above.
            propertyDict[RM.GetString("Component_PercentMultiChiller")] =
                TPDSummary.ConvertDoubleForReport(GetChillerPercentage(chillerNo), TasConv.UnitType.typePercentage);

            // Each chiller owns two consecutive fuel source slots: the main one at chillerNo * 2 -
            // 1 and the fan one at chillerNo * 2. For example, chiller 2 uses slots 3 and 4.
            propertyDict[RM.GetString("Component_FuelSource")] =
                TPDSummary.SummariseFuelSource(GetFuelSource(chillerNo * 2 - 1)); 

            propertyDict[RM.GetString("Component_FanFuelSource")] =
                TPDSummary.SummariseFuelSource(GetFuelSource(chillerNo * 2));

            // Chiller efficiency is dimensionless here. The condenser fan load that follows is an
            // electrical power profile for the same chiller.
            propertyDict[RM.GetString("Component_Efficiency")] =
                TPDSummary.SummariseProfileData(GetChillerEfficiency(chillerNo), TasConv.UnitType.typeDimensionless);

            propertyDict[RM.GetString("Component_ExtraFanLoad")] =
                TPDSummary.SummariseProfileData(GetChillerCondenserFanLoad(chillerNo), TasConv.UnitType.typeElectricalPower);

            return propertyDict;
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            return GetResultsSummaryForChiller(1);
        }

        /// <summary>
        /// Each annual result is requested for the given chiller by passing chillerNo as the final
        /// argument.
        /// </summary>
        public Dictionary<string, string> GetResultsSummaryForChiller(int chillerNo)
        {
            CheckChillerNoValid(chillerNo);
            
            return new Dictionary<string, string>
            {
                { SystemsResultType.CoolingDemand.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.CoolingDemand, true, TasConv.UnitType.typeThermalEnergyLarge, chillerNo)},

                { SystemsResultType.TotalConsumption.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.TotalConsumption, true, TasConv.UnitType.typeThermalEnergyLarge, chillerNo)},

                { SystemsResultType.CompressorLoad.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.CompressorLoad, true, TasConv.UnitType.typeThermalEnergyLarge, chillerNo)},

                { SystemsResultType.FanLoad.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.FanLoad, true, TasConv.UnitType.typeThermalEnergyLarge, chillerNo)},
             };
        }

        /// <summary>
        /// Accepts 1 to Multiplicity inclusive. With Multiplicity 2, the value 0 or 3 throws
        /// ArgumentException.
        /// </summary>
        private void CheckChillerNoValid(int chillerNo)
        {
            if (chillerNo < 1 || chillerNo > Multiplicity)
            {
                throw new ArgumentException("chillerNo must be an int between 1 and the multiplicity of the MultiChiller");
            }
        }
    }
}
