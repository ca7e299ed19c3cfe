/*
 * Presents a DX coil unit as two label-to-text tables for a report. GetPropertySummary lists its
 * schedule, refrigerant and electrical collections, zone position, control method, duties, bypass
 * factor, flow, efficiency and pressure. GetResultsSummary lists annual heating, cooling, latent,
 * electrical and condensation results. Values come from the inherited unit and are turned into
 * text by the TPDSummary helpers, in the unit type given for each row.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using TasConv;
using static CYDAFEN.ReportGenerator.Data.HelperMethods.RM;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class DXCoilUnitReport : DXCoilUnit, ITPDComponentForReports
    {
        /// <summary>
        /// Reuses the underlying TPD.DXCoilUnit object of the given wrapper; the cast throws
        /// InvalidCastException if that object is another type.
        /// </summary>
        public DXCoilUnitReport(DXCoilUnit component) : base((TPD.DXCoilUnit)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            // Unlike the plain coil report, the control method row is always present here. Heat
            // gain factor is written with ToString, so it gets no unit conversion, and the
            // part-load row is a fixed label rather than a value read from the unit. Entries go
            // through Add, so a repeated label throws ArgumentException.
            var summary = new Dictionary<string, string>
            {
                { GetString("Component_Schedule"), TPDSummary.SummariseSchedule(Schedule) },  //Schedule name
                { GetString("Component_RefrigerantCollection"), TPDSummary.SummarisePlantGroup(GetPrimaryCollection()) }, //Refrigerant collection
                { GetString("Component_ElectricalCollection"), TPDSummary.SummarisePlantGroup(GetElectricalCollection()) }, //Electrical collection
                { GetString("Component_ZonePosition"), ZonePosition.ToFullString() }, //Zone Position
                { GetString("Component_ControlMethod"), ControlMethod.ToFullString() }, //Control Method
                { GetString("Component_HeatingDuty"), TPDSummary.SummariseSizedVariable(HeatingDuty, UnitType.typeThermalPowerLarge, false)}, //  Heating Duty
                { GetString("Component_CoolingDuty"), TPDSummary.SummariseSizedVariable(CoolingDuty, UnitType.typeThermalPowerLarge, false)}, //   Cooling Duty
                { GetString("Component_BypassFactor"), TPDSummary.SummariseProfileData(BypassFactor, UnitType.typeDimensionless) }, // constant Bypass Factor
                { GetString("Component_DesignFlowRate"), TPDSummary.SummariseFlowRate(DesignFlowRate, UnitType.typeVolumeFlowRate)}, // design fan air flow rate
                { GetString("Component_OverallEfficiency"), TPDSummary.SummariseProfileData(OverallEfficiency, UnitType.typeDimensionless)}, //  fan theoretical efficiency
                { GetString("Component_HeatGainFactor"), HeatGainFactor.ToString()}, //Efficiency fraction to heat gain
                { GetString("Component_Partload"), GetString("Component_UsingAModifier")}, //partload fraction
                { GetString("Component_Pressure"), TPDSummary.ConvertDoubleForReport(Pressure, UnitType.typePressure)},
            };
            // The minimum flow rate row is added only when the control method is VAV; every other
            // method leaves it out.
            if (ControlMethod == TPD.tpdFancoilControlMethod.tpdFancoilControlVAV)
            {
                summary.Add(GetString("Component_MinimumFlowRate"), TPDSummary.SummariseFlowRate(MinimumFlowRate, UnitType.typeVolumeFlowRate));
            }

            return summary;
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            // Each result row pairs a result type's full name with its annual summary. The
            // electrical row uses an electrical-energy unit, and condensation uses a small-volume
            // unit with the flag set false, while the load rows pass true.
            var summary = new Dictionary<string, string>
            {
                {
                    SystemsResultType.SensibleHeatingLoad.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.SensibleHeatingLoad, true, UnitType.typeThermalEnergyLarge)
                },
                {
                    SystemsResultType.SensibleCoolingLoad.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.SensibleCoolingLoad, true, UnitType.typeThermalEnergyLarge)
                },
                {
                    SystemsResultType.LatentCoolingLoad.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.LatentCoolingLoad, true, UnitType.typeThermalEnergyLarge)
                },
                {
                    SystemsResultType.ElectricalLoad.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.ElectricalLoad, true, UnitType.typeElectricalEnergyLarge)
                },
                {
                    SystemsResultType.Condensation.ToFullString(),
                    TPDSummary.SummariseAnnualResult(this, SystemsResultType.Condensation, false, UnitType.typeVolumeSmall)
                }

            };

            return summary;
        }
    }
}
