/*
 * Wraps a storage tank for the report generator, building a labelled property summary from the
 * tank's COM-backed values and a one-row annual storage-loss result. GetPropertySummary fills its
 * dictionary through the indexer in a fixed order, so a repeated label keeps the last value
 * written. The result dictionary uses a collection initializer, which throws on a repeated key.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using System.Collections.Generic;
using System.Windows.Forms;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class TankReport : Tank, ITPDComponentForReports
    {
        public TankReport(Tank component) : base((TPD.Tank)component.COMComponent) { }


        public Dictionary<string, string> GetPropertySummary()
        {
            Dictionary<string, string> dict = new Dictionary<string, string>();

            // Exactly one heat-loss description is reported: either the defined rate alone, or
            // insulation conductivity and thickness together.
            if(this.UsesDefinedHeatLossRate())
            {
                dict[RM.GetString("Component_DefinedHeatLossRate")] = TPDSummary.ConvertDoubleForReport(this.DefinedHeatLossRate, TasConv.UnitType.typeThermalConductance);
            }
            else
            {
                dict[RM.GetString("Component_InsulationConductivity")] = TPDSummary.ConvertDoubleForReport(this.InsConductivity, TasConv.UnitType.typeConductivity);
                dict[RM.GetString("Component_InsulationThickness")] = TPDSummary.ConvertDoubleForReport(this.InsThickness, TasConv.UnitType.typeDistanceSmall);
            }

            // The three calls differ only in the suffix and in which loop's drop and capacity they
            // pass; if two returned keys matched, the indexer would let the later call replace the
            // earlier row.
            var keyMeasureValuePair = TPDSummary.SummariseDesignPressureDrop(this.DesignPressureDrop1, this.Capacity1, "(Tank)");
            dict[keyMeasureValuePair.Key] = keyMeasureValuePair.Value;

            keyMeasureValuePair = TPDSummary.SummariseDesignPressureDrop(this.DesignPressureDrop2, this.Capacity2, "(2)");
            dict[keyMeasureValuePair.Key] = keyMeasureValuePair.Value;

            keyMeasureValuePair = TPDSummary.SummariseDesignPressureDrop(this.DesignPressureDrop3, this.Capacity3, "(3)");
            dict[keyMeasureValuePair.Key] = keyMeasureValuePair.Value;

            dict[RM.GetString("Component_Volume")] = TPDSummary.ConvertDoubleForReport(this.Volume, TasConv.UnitType.typeVolumeSmall);
            dict[RM.GetString("Component_HeightTopToBottom")] = TPDSummary.ConvertDoubleForReport(this.Height, TasConv.UnitType.typeDistance);

            // Any setpoint method other than tpdSetpointOn is shown as Off with no setpoint row.
            // When the method is on, the setpoint profile is summarised together with the
            // controller at index 1.
            if(this.SetpointMethod == TPD.tpdSetpointMethod.tpdSetpointOn)
            {
                dict[RM.GetString("Component_SetpointMethod")] = RM.GetString("Component_On");

                dict[RM.GetString("Component_Setpoint")] = TPDSummary.SummariseProfileDataWithController(this,
                    this.Setpoint, 1, TasConv.UnitType.typeTemperature);
            }
            else
            {
                dict[RM.GetString("Component_SetpointMethod")] = RM.GetString("Component_Off");
            }

            // HeatExEff1 is listed under loop (2) and HeatExEff2 under loop (3), matching the (2)
            // and (3) pressure-drop suffixes above. Both use plain ToString, so no unit conversion
            // is applied.
            dict[RM.FmtStr("Component_HeatEffLoop", "(2)")] = this.HeatExEff1.ToString();
            dict[RM.FmtStr("Component_HeatEffLoop", "(3)")] = this.HeatExEff2.ToString();

            dict[RM.GetString("Component_AmbTempOutsideTank")] = TPDSummary.SummariseProfileData(this.AmbientTemp, TasConv.UnitType.typeTemperature);

            return dict;

        }

        public Dictionary<string, string> GetResultsSummary()
        {
            return new Dictionary<string, string>
            {
                {SystemsResultType.StorageLoss.ToFullString(), TPDSummary.SummariseAnnualResult(this as PlantComponent, SystemsResultType.StorageLoss, true, TasConv.UnitType.typeThermalEnergyLarge) },
            };
    }
    }
}
