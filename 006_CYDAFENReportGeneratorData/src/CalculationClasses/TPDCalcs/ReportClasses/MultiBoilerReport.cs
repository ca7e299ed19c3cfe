/*
 * Builds report rows for a single boiler within a multi-boiler component. Schedule, pressure drop,
 * setpoint, sequence and total duty are read from the component and do not depend on the boiler
 * number. Percentage share, fuel sources, efficiency, ancillary load and annual results are
 * selected by boilerNo. Each per-boiler method validates its number before reading anything. The
 * interface methods GetPropertySummary and GetResultsSummary always report boiler 1.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using System;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class MultiBoilerReport : MultiBoiler, ITPDComponentForReports
    {
        public MultiBoilerReport(MultiBoiler component) : base((TPD.MultiBoiler)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            // Reports boiler 1 only; other boilers need GetPropertySummaryForBoiler. This throws
            // ArgumentException when Multiplicity is below 1.
            return GetPropertySummaryForBoiler(1);
        }

        public Dictionary<string, string> GetPropertySummaryForBoiler(int boilerNo)
        {
            // Validation runs before any property is read, so an invalid number fails with
            // ArgumentException and no partial dictionary is built.
            CheckBoilerNoValid(boilerNo);

            var propertyDict = new Dictionary<string, string>
            {
                {RM.GetString("Component_Schedule"), TPDSummary.SummariseSchedule(Schedule) },
            };

            // The pressure-drop key is used as returned, without trimming trailing spaces.
            var design = TPDSummary.SummariseDesignPressureDrop(
                DesignPressureDrop, Capacity);
            propertyDict[design.Key] = design.Value;

            propertyDict[RM.GetString("Component_DesignFlowDeltaT")]
                = TPDSummary.ConvertDoubleForReportWith0ReturningStringNone(DesignDeltaT,
                TasConv.UnitType.typeTemperatureRange);

            propertyDict[RM.GetString("Component_Setpoint")]
                = TPDSummary.SummariseProfileDataWithController(this, Setpoint, 1, TasConv.UnitType.typeTemperature);

            propertyDict[RM.GetString("Component_Sequence")] = Sequence.ToFullString();

            propertyDict[RM.GetString("Component_TotalMultiBoilerDuty")] =
                TPDSummary.SummariseSizedVariable(Duty, TasConv.UnitType.typeThermalPowerLarge, false);

            // The share of total duty met by this boiler is converted as a percentage. The total
            // duty row above is the same for every boiler.
            propertyDict[RM.GetString("Component_PercentTotalDutyMetByBoiler")] =
                TPDSummary.ConvertDoubleForReport(GetBoilerPercentage(boilerNo), TasConv.UnitType.typePercentage);

            // Each boiler owns two consecutive fuel source slots: the main one at boilerNo * 2 - 1
            // and the ancillary one at boilerNo * 2. For example, boiler 1 uses slots 1 and 2, and
            // boiler 3 uses slots 5 and 6.
            propertyDict[RM.GetString("Component_FuelSource")] =
                TPDSummary.SummariseFuelSource(GetFuelSource(boilerNo * 2 - 1));

            propertyDict[RM.GetString("Component_AncillaryFuelSource")] =
                TPDSummary.SummariseFuelSource(GetFuelSource(boilerNo * 2));

            propertyDict[RM.GetString("Component_Efficiency")] =
                TPDSummary.SummariseProfileData(GetBoilerEfficiency(boilerNo), TasConv.UnitType.typePercentage);

            propertyDict[RM.GetString("Component_AncillaryLoad")] =
                TPDSummary.SummariseProfileData(GetBoilerAncillaryLoad(boilerNo), TasConv.UnitType.typeElectricalPower);

            return propertyDict;
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            return GetResultsSummaryForBoiler(1);
        }

        /// <summary>
        /// Each annual result is requested for the given boiler by passing boilerNo as the final
        /// argument to the helper.
        /// </summary>
        public Dictionary<string, string> GetResultsSummaryForBoiler(int boilerNo)
        {
            CheckBoilerNoValid(boilerNo);
            return new Dictionary<string, string>
            {
                { SystemsResultType.HeatingDemand.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.HeatingDemand, true, TasConv.UnitType.typeThermalEnergyLarge, boilerNo)},

                { SystemsResultType.TotalConsumption.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.TotalConsumption, true, TasConv.UnitType.typeThermalEnergyLarge, boilerNo)},

                { SystemsResultType.PrimaryConsumption.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.PrimaryConsumption, true, TasConv.UnitType.typeThermalEnergyLarge, boilerNo)},

                { SystemsResultType.AncillaryLoad.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.AncillaryLoad, true, TasConv.UnitType.typeThermalEnergyLarge, boilerNo)},
            };
        }

        /// <summary>
        /// Accepts 1 to Multiplicity inclusive. With Multiplicity 3, the values 1, 2 and 3 pass,
        /// while 0 or 4 throw. The bound is read from the component on each call.
        /// </summary>
        private void CheckBoilerNoValid(int boilerNo)
        {
            if (boilerNo < 1 || boilerNo > Multiplicity)
            {
                throw new ArgumentException("boilerNo must be an int between 1 and the multiplicity of the MultiBoiler");
            }
        }
    }
}
