/*
 * Turns a PV panel component into report text as label-to-value dictionaries, built fresh on each
 * call with no stored state. The constructor rebuilds the base from the object held in the given
 * component's COMComponent, so the report reads that same object's properties. In
 * GetPropertySummary two flags decide which rows appear. UseSTC picks either rated-output rows or
 * efficiency and inverter rows, and UseZoneSurface picks either a single method row or explicit
 * geometry rows. GetResultsSummary yields one annual generated-electricity row.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class PVPanelReport : PVPanel, ITPDComponentForReports
    {
        /// <summary>
        /// The cast throws InvalidCastException if COMComponent does not hold a TPD.PVPanel, so
        /// only a component wrapping that type can be passed.
        /// </summary>
        public PVPanelReport(PVPanel component) : base((TPD.PVPanel)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            var summary = new Dictionary<string, string>();

            summary[RM.GetString("Component_ElectricalSource")] = TPDSummary.SummariseFuelSource(GetFuelSource(1));
            // The two branches exclude each other. With UseSTC set, the efficiency, inverter size
            // and inverter efficiency rows are absent; without it, the output-at-STC and derating
            // rows are absent.
            if (UseSTC)
            {
                summary[RM.GetString("Component_OutputAtSTC")] = TPDSummary.ConvertDoubleForReport(OutputAtSTC, TasConv.UnitType.typeElectricalPowerSurfaceDensity);
                summary[RM.GetString("Component_DeratingFactor")] = TPDSummary.ConvertDoubleForReport(DeratingFactor, TasConv.UnitType.typeFraction);
            }
            else
            {
                summary[RM.GetString("Component_SolarConversionEfficiency")] = TPDSummary.SummariseProfileData(PanelEfficiency, TasConv.UnitType.typePercentage);
                summary[RM.GetString("Component_ACInverterSize")] = TPDSummary.SummariseSizedVariable(InverterSize, TasConv.UnitType.typeElectricalPowerLarge);
                summary[RM.GetString("Component_InverterEfficiency")] = TPDSummary.SummariseProfileData(InverterEfficiency, TasConv.UnitType.typePercentage);
            }

            // These three rows are written whichever branch ran above. Because rows are set
            // through the indexer, a later row with an equal label replaces an earlier one instead
            // of throwing.
            summary[RM.GetString("Component_MinimumIrradiance")] = TPDSummary.ConvertDoubleForReport(MinIrradiance, TasConv.UnitType.typeElectricalPowerSurfaceDensity);
            summary[RM.GetString("Component_PowerTemperatureCoefficient")] = TPDSummary.ConvertDoubleForReport(PowerTempCoeff, TasConv.UnitType.typeTemperatureDifferenceEfficiency);
            summary[RM.GetString("Component_Multiplicity")] = TPDSummary.ConvertDoubleForReport(Multiplicity, TasConv.UnitType.typeDimensionless);

            // When UseZoneSurface is set, only the method row is written and area, inclination,
            // orientation and reflectance are left out.
            if (UseZoneSurface)
            {
                summary[RM.GetString("Component_CalcMethod")] = RM.GetString("Component_UseZoneSurface");
            }
            else
            {
                summary[RM.GetString("Component_CalcMethod")] = RM.GetString("Component_SpecifyValues");
                summary[RM.GetString("Component_Area")] = TPDSummary.ConvertDoubleForReport(Area, TasConv.UnitType.typeArea);
                summary[RM.GetString("Component_Inclination")] = TPDSummary.SummariseProfileData(Inclination, TasConv.UnitType.typeAngle);
                summary[RM.GetString("Component_Orientation")] = TPDSummary.SummariseProfileData(Orientation, TasConv.UnitType.typeAngle);
                summary[RM.GetString("Component_SolarReflectance")] = TPDSummary.ConvertDoubleForReport(Reflectance, TasConv.UnitType.typeDimensionless);
            }

            return summary;
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            return new Dictionary<string, string>
            {
                { Enums.SystemsResultType.GeneratedElectricity.ToFullString(), TPDSummary.SummariseAnnualResult(this, Enums.SystemsResultType.GeneratedElectricity, true, TasConv.UnitType.typeElectricalEnergyLarge) },
            };
        }
    }
}
