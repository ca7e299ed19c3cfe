/*
 * Turns a solar panel component into report text, rebuilt on every call. It produces a property
 * dictionary and a single annual generated row in large thermal energy units. Rows are written by
 * indexer in a fixed sequence, and UseZoneSurface decides whether explicit geometry rows appear.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class SolarPanelReport : SolarPanel, ITPDComponentForReports
    {
        public SolarPanelReport(SolarPanel component) : base((TPD.SolarPanel)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            var summary = new Dictionary<string, string>();

            // The pressure drop row's label is the Key returned by the helper, not an RM lookup.
            // It is written before all other rows, so a later row with a clashing label would
            // replace it.
            var pressureDrop = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop, Capacity, "");
            summary[pressureDrop.Key] = pressureDrop.Value;

            summary[RM.GetString("Component_Eta0")] = TPDSummary.ConvertDoubleForReport(EtaZero, TasConv.UnitType.typeDimensionless);
            summary[RM.GetString("Component_Alpha1")] = TPDSummary.ConvertDoubleForReport(AlphaOne, TasConv.UnitType.typeThermalConductance);
            summary[RM.GetString("Component_Alpha2")] = TPDSummary.ConvertDoubleForReport(AlphaTwo, TasConv.UnitType.typeSecondOrderConductance);
            summary[RM.GetString("Component_Multiplicity")] = TPDSummary.ConvertDoubleForReport(Multiplicity, TasConv.UnitType.typeDimensionless);

            // With UseZoneSurface set, only the method row is added. Area, inclination,
            // orientation and reflectance appear only when values are specified.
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

            // This value is per area, in liquid flow rate per area units. It is therefore not the
            // same quantity as the pump's design flow rate row, which shares this label but
            // reports an absolute flow rate.
            summary[RM.GetString("Component_DesignFlowRate")] = TPDSummary.ConvertDoubleForReport(DesignFlowPerM2, TasConv.UnitType.typeLiquidVolumeFlowRatePerArea);
            // NoNegativeLoad is shown as yes/no text under the bypass label.
            summary[RM.GetString("Component_BypassIfGenerationIsNegative")] = TPDSummary.ReportStringYesNo(NoNegativeLoad);

            return summary;
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            return new Dictionary<string, string>
            {
                { Enums.SystemsResultType.Generated.ToFullString(), TPDSummary.SummariseAnnualResult(this, Enums.SystemsResultType.Generated, true, TasConv.UnitType.typeThermalEnergyLarge) },
            };
        }
    }
}
