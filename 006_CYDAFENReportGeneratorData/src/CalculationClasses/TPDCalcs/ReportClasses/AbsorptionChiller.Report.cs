/*
 * Wraps an extracted absorption chiller so a report can list its inputs and annual results as
 * label and value text pairs. The constructor reuses the wrapped component's COM object.
 * GetPropertySummary reads that object's inputs, and GetResultsSummary asks TPDSummary for annual
 * totals of this instance. Labels come from RM resource lookups or from result-type full names.
 * Values are formatted by TPDSummary helpers using the unit type named at each call.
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
    public class AbsorptionChillerReport :
        CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.AbsorptionChiller, ITPDComponentForReports
    {
        /// <summary>
        /// The cast to TPD.AbsorptionChiller lets the base class build its view over the same COM
        /// object; a COM object of any other type throws InvalidCastException here.
        /// </summary>
        public AbsorptionChillerReport(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.AbsorptionChiller component) : base((TPD.AbsorptionChiller)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            Dictionary<string, string> retProps = new Dictionary<string, string>();

            //flow pressure drop items
            KeyValuePair<string, string> pdItem = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop1, Capacity1, "(1)");
            // Each pressure-drop helper call returns its own label and value, with the circuit
            // suffix "(1)", "(2)" or "(3)" passed in. Because the pair is written through the
            // indexer, a repeated label would replace the earlier entry rather than throw.
            retProps[pdItem.Key] = pdItem.Value;

            pdItem = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop2, Capacity2, "(2)");
            retProps[pdItem.Key] = pdItem.Value;

            // The third circuit's pressure drop is listed only for water-source machines;
            // otherwise the summary carries circuits 1 and 2 only.
            if (IsWaterSource)
            {
                pdItem = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop3, Capacity3, "(3)");
                retProps[pdItem.Key] = pdItem.Value;
            }

            retProps[RM.GetString("Component_Setpoint")] = TPDSummary.SummariseProfileDataWithController(this, Setpoint, 1, UnitType.typeTemperature);
            retProps[RM.GetString("Component_Efficiency")] = TPDSummary.SummariseProfileData(Efficiency, UnitType.typeDimensionless);
            retProps[RM.GetString("Component_Duty")] = TPDSummary.SummariseSizedVariable(Duty, UnitType.typeThermalPowerLarge, false);
            retProps[RM.GetString("Component_MinimumLeavingTemp1")] = TPDSummary.SummariseProfileData(MinOutTempSource, UnitType.typeTemperature);
            // Fuel-source slot 1 is the one reported as this component's ancillary fuel source.
            retProps[RM.GetString("Component_AncillaryFuelSource")] = TPDSummary.SummariseFuelSource(GetFuelSource(1));
            retProps[RM.GetString("Component_AncillaryLoad")] = TPDSummary.SummariseProfileData(AncillaryLoad, UnitType.typeElectricalPower);
            return retProps;
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            Dictionary<string, string> retProps = new Dictionary<string, string>();
            // Each annual result is keyed by its result type's full name, and all three, ancillary
            // load included, use the large thermal energy unit.
            retProps[SystemsResultType.CoolingDemand.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.CoolingDemand, true, UnitType.typeThermalEnergyLarge);
            retProps[SystemsResultType.TotalConsumption.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.TotalConsumption, true, UnitType.typeThermalEnergyLarge);
            retProps[SystemsResultType.AncillaryLoad.ToFullString()] = TPDSummary.SummariseAnnualResult(this, SystemsResultType.AncillaryLoad, true, UnitType.typeThermalEnergyLarge);

            return retProps;
        }
    }
}
