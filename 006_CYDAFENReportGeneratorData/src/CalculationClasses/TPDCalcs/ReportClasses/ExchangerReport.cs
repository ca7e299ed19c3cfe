/*
 * Summarises an air-side heat exchanger for a report. GetPropertySummary lists the schedule,
 * electrical collection, electrical load and two yes/no flags. It then adds rows chosen by the
 * sensible calculation method, the latent method and the setpoint state. Rows are added with Add,
 * so a repeated label throws ArgumentException.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using TasConv;
using static CYDAFEN.ReportGenerator.Data.HelperMethods.RM;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class ExchangerReport : Exchanger, ITPDComponentForReports
    {
        /// <summary>
        /// Reuses the underlying TPD.Exchanger of the given wrapper; the cast throws
        /// InvalidCastException for any other type.
        /// </summary>
        public ExchangerReport(Exchanger component) : base((TPD.Exchanger)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            var summary = new Dictionary<string, string>
            {
                {GetString("Component_Schedule"), TPDSummary.SummariseSchedule(Schedule)},  //Schedule name
                {GetString("Component_ElectricalCollection"), TPDSummary.SummarisePlantGroup(GetPrimaryCollection())},
                {GetString("Component_ElectricalLoad"), TPDSummary.SummariseProfileData(ElectricalLoad, UnitType.typeElectricalPower)}, // Maximum excahnger electrical load
                {GetString("Component_HeatingOnly"), TPDSummary.ReportStringYesNo(HeatingOnly) },
                {GetString("Component_AdjustSetpointForEconomiser"), TPDSummary.ReportStringYesNo(AdjustForOptimiser)}
            };


            // Efficiency adds the sensible efficiency row, and NTU adds surface area, transfer
            // coefficient and exchanger type. Every other calculation method falls to the duty
            // branch with sized duty and bypass factor.
            if (ExchCalcType == TPD.tpdExchangerCalcMethod.tpdExchangerCalcEfficiency)
            {
                summary.Add(GetString("Component_SensibleEffMethod"), GetString("Component_Efficiency"));
                summary.Add(GetString("Component_SensibleEfficiency"), TPDSummary.SummariseProfileData(SensibleEfficiency, UnitType.typeDimensionless));
            }
            else if (ExchCalcType == TPD.tpdExchangerCalcMethod.tpdExchangerCalcNTU)
            {
                summary.Add(GetString("Component_SensibleEffMethod"), GetString("Component_NTUMethod"));
                summary.Add(GetString("Component_HeatTransferSurfaceArea"), TPDSummary.ConvertDoubleForReport(HeatTransSurfArea, UnitType.typeArea));
                summary.Add(GetString("Component_HeatTransferCoe"), TPDSummary.ConvertDoubleForReport(HeatTransCoeff, UnitType.typeConductance));
                summary.Add(GetString("Component_ExchangerType"), ExchangerType.ToFullString());
            }
            else
            {
                summary.Add(GetString("Component_SensibleEffMethod"), GetString("Component_Duty"));
                summary.Add(GetString("Component_Duty"), TPDSummary.SummariseSizedVariable(Duty, UnitType.typeThermalPowerLarge, false));
                summary.Add(GetString("Component_BypassFactor"), TPDSummary.SummariseProfileData(BypassFactor, UnitType.typeDimensionless));
            }

            // The same latent efficiency profile is shown under either method; only its label
            // changes, enthalpy efficiency for the enthalpy method and latent efficiency for any
            // other.
            summary.Add(GetString("Component_LatentEffMethod"), ExchLatType.ToFullString());
            if (ExchLatType == TPD.tpdExchangerLatentType.tpdExchangerLatentEnthalpy)
            {
                summary.Add(GetString("Component_EnthalpyEff"), TPDSummary.SummariseProfileData(LatentEfficiency, UnitType.typeDimensionless));
            }
            else
            {
                summary.Add(GetString("Component_LatentEff"), TPDSummary.SummariseProfileData(LatentEfficiency, UnitType.typeDimensionless));
            }

            // The setpoint is summarised with controller index 1 when the setpoint method is on or
            // a control arc exists at index 1, so a control arc alone is enough; otherwise the row
            // shows the off label.
            if (SetpointMethod == TPD.tpdSetpointMethod.tpdSetpointOn || GetControlArcCount(1) > 0)
            {
                summary.Add(GetString("Component_Setpoint"), TPDSummary.SummariseProfileDataWithController(this, Setpoint, 1, UnitType.typeTemperature));
            }
            else
            {
                summary.Add(GetString("Component_Setpoint"), GetString("Component_Off"));
            }

            return summary;
        }
        public Dictionary<string, string> GetResultsSummary()
        {
            return null;
        }
    }
}
