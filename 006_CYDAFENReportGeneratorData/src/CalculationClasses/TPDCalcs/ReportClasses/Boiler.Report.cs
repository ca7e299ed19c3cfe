/*
 * Produces the report's property rows and annual result rows for a boiler plant, built from an
 * already extracted boiler. The constructor hands the wrapped component's COM object to the base
 * class, and both summary methods read from this instance through TPDSummary helpers.
 */
using System.Collections.Generic;
using System.Text;
using CYDAFEN.ReportGenerator.Data;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.Enums;
using TasConv;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class BoilerReport :
        CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.Boiler, ITPDComponentForReports
    {
        /// <summary>
        /// The COM object is cast to TPD.BoilerPlant, not to a type named Boiler, before the base
        /// class is built over it.
        /// </summary>
        public BoilerReport(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.Boiler component) : base((TPD.BoilerPlant)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {

            Dictionary<string, string> retProps = new Dictionary<string, string>()
            {
                [RM.GetString("Component_Schedule")] = TPDSummary.SummariseSchedule(Schedule),
                [RM.GetString("Component_FuelSource")] = TPDSummary.SummariseFuelSource(GetFuelSource(1)),
                [RM.GetString("Component_AncillaryFuelSource")] = TPDSummary.SummariseFuelSource(GetFuelSource(2))
            };

            // With an empty suffix, the helper's returned label is stored as is, without the
            // trailing-space trimming that the chiller report applies.
            KeyValuePair<string, string> pdItem = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop, Capacity, "");
            retProps[pdItem.Key] = pdItem.Value;

            // DesignDeltaT goes through ConvertDoubleForReportWith0ReturningStringNone rather than
            // ConvertDoubleForReport, so a zero value takes that helper's separate path.
            retProps[RM.GetString("Component_DesignFlowDeltaT")] = TPDSummary.ConvertDoubleForReportWith0ReturningStringNone(DesignDeltaT, UnitType.typeTemperatureRange);
            retProps[RM.GetString("Component_Setpoint")] = TPDSummary.SummariseProfileDataWithController(this, Setpoint, 1, UnitType.typeTemperature);
            retProps[RM.GetString("Component_Efficiency")] = TPDSummary.SummariseProfileData(Efficiency, UnitType.typeDimensionless);
            retProps[RM.GetString("Component_Duty")] = TPDSummary.SummariseSizedVariable(Duty, UnitType.typeThermalPowerLarge, false);
            retProps[RM.GetString("Component_AncillaryLoad")] = TPDSummary.SummariseProfileData(AncillaryLoad, UnitType.typeElectricalPower);

            return retProps;

        }

        public Dictionary<string, string> GetResultsSummary()
        {
            Dictionary<string, string> retProps = new Dictionary<string, string>();
            // The heating demand, total consumption and primary consumption totals are in thermal
            // energy units; only ancillary load uses electrical energy units.
            retProps[SystemsResultType.HeatingDemand.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.HeatingDemand, true, UnitType.typeThermalEnergyLarge);
            retProps[SystemsResultType.TotalConsumption.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.TotalConsumption, true, UnitType.typeThermalEnergyLarge);
            retProps[SystemsResultType.PrimaryConsumption.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.PrimaryConsumption, true, UnitType.typeThermalEnergyLarge);
            retProps[SystemsResultType.AncillaryLoad.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.AncillaryLoad, true, UnitType.typeElectricalEnergyLarge);

            return retProps;
        }
    }
}
