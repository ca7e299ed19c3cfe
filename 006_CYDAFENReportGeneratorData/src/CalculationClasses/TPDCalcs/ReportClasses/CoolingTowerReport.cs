/*
 * Turns a cooling tower component into report text: one dictionary of its settings keyed by
 * RM.GetString labels, and one of five annual results. The property rows are not fixed. Which rows
 * appear, and what some of them say, depend on FanSizingType, on whether the heat transfer surface
 * area is set to be sized, and on the design wetbulb source. The constructor builds the base tower
 * from the source component's COMComponent. Each method builds a fresh dictionary from inherited
 * properties.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class CoolingTowerReport : CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.CoolingTower, ITPDComponentForReports
    {
        /// <summary>
        /// Casts the wrapper's COMComponent to TPD.CoolingTower. A null wrapper throws
        /// NullReferenceException, and a COMComponent of another type throws InvalidCastException.
        /// </summary>
        public CoolingTowerReport(CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.CoolingTower component) : base((TPD.CoolingTower)component.COMComponent) { }

        #region IComponentProperties
        public Dictionary<string, string> GetPropertySummary()
        {
            // Only these three rows use Add. Every later row uses the indexer, so a label repeated
            // later replaces the earlier value. Fuel source indexes 1 and 2 are shown as the main
            // and fan fuel sources.
            var summary = new Dictionary<string, string>
            {
                { RM.GetString("Component_Schedule"), TPDSummary.SummariseSchedule(this.Schedule) },
                { RM.GetString("Component_FuelSource"), TPDSummary.SummariseFuelSource(this.GetFuelSource(1)) },
                { RM.GetString("Component_FanFuelSource"), TPDSummary.SummariseFuelSource(this.GetFuelSource(2)) }
            };

            // The helper returns both the label and the value, deciding them from the drop
            // together with the capacity.
            var kvp = TPDSummary.SummariseDesignPressureDrop(this.DesignPressureDrop, this.Capacity);
            summary[kvp.Key] = kvp.Value;
            summary[RM.GetString("Component_CoolingSetpoint")] = TPDSummary.SummariseProfileDataWithController(this, this.Setpoint, 1, TasConv.UnitType.typeTemperature);
            summary[RM.GetString("Component_MinimumApproach")] = TPDSummary.ConvertDoubleForReport(this.MinApproach, TasConv.UnitType.typeTemperatureRange);
            summary[RM.GetString("Component_VariableSpeedFans")] = TPDSummary.ReportStringYesNo(this.VariableFans);
            summary[RM.GetString("Component_FanSFP")] = TPDSummary.SummariseProfileData(this.FanSFP, TasConv.UnitType.typeSFP);
            summary[RM.GetString("Component_HeatTransferCoe")] = TPDSummary.ConvertDoubleForReport(this.HeatTransCoeff, TasConv.UnitType.typeConductance);
            // The surface area's Type is read again further down to decide whether the
            // design-condition rows are listed.
            summary[RM.GetString("Component_HeatTransferSurfaceArea")] = TPDSummary.SummariseSizedVariable(this.HeatTransSurfArea, TasConv.UnitType.typeArea, true);
            // The max air flow row is always written, but only Value mode shows a number. The two
            // ratio modes show a label naming the mode instead, and the ratio itself gets its own
            // row further down.
            if (FanSizingType == CoolingTowerFanSizingType.Value)
            {
                summary[RM.GetString("Component_MaxAirFlowRate")] = TPDSummary.SummariseProfileData(this.MaxAirFlowRate, TasConv.UnitType.typeVolumeFlowRate);
            }
            else if (FanSizingType == CoolingTowerFanSizingType.FanLoadRatio)
            {
                summary[RM.GetString("Component_MaxAirFlowRate")] = RM.GetString("Component_FanLoadRatio");
            }
            else //AirFlowWaterFlowRatio
            {
                // This is a bare else, so it is reached both for AirFlowWaterFlowRatio and for any
                // other FanSizingType value.
                summary[RM.GetString("Component_MaxAirFlowRate")] = RM.GetString("Component_AirFlowToWaterFlowRatio");
            }
            summary[RM.GetString("Component_MinAirFlowRate")] = TPDSummary.ConvertDoubleForReport(this.MinAirFlowRate, TasConv.UnitType.typeVolumeFlowRate);
            // The minimum air flow size ratio row appears for both ratio modes, and for any value
            // other than Value.
            if (FanSizingType != CoolingTowerFanSizingType.Value)
            {
                summary[RM.GetString("Component_MinAirFlowSizeRatio")] = TPDSummary.ConvertDoubleForReport(this.FanMode2Ratio, TasConv.UnitType.typeDimensionless);
            }
            // Here the else-if tests AirFlowWaterFlowRatio explicitly, so a mode outside the three
            // adds neither ratio row. For example, FanLoadRatio mode gives the fan load ratio
            // label under max air flow, a min size ratio row and a fan load ratio row. Value mode
            // gives a numeric max flow and no ratio rows.
            if (FanSizingType == CoolingTowerFanSizingType.FanLoadRatio)
            {
                summary[RM.GetString("Component_FanLoadRatio")] = TPDSummary.ConvertDoubleForReport(this.FanLoadRatio, TasConv.UnitType.typeDimensionless);
            }
            else if (FanSizingType == CoolingTowerFanSizingType.AirFlowWaterFlowRatio)
            {
                summary[RM.GetString("Component_AirFlowToWaterFlowRatio")] = TPDSummary.ConvertDoubleForReport(this.AirWaterFlowRatio, TasConv.UnitType.typeDimensionless);
            }

            // Design water flow, wetbulb, approach and range are listed only when the surface area
            // Type is Size or SizeDone. Otherwise these rows are absent rather than blank.
            if (HeatTransSurfArea.Type == TPD.tpdSizedVariable.tpdSizedVariableSize || HeatTransSurfArea.Type == TPD.tpdSizedVariable.tpdSizedVariableSizeDone)
            {               
                // When design water flow comes from the pump, the row shows a label instead of
                // this tower's own DesignWaterFlowRate.
                if (this.DesignWaterFlowSizingFromPump)
                {
                    summary[RM.GetString("Component_DesignWaterFlowRate")] = RM.GetString("Component_AsPumpDesignFlowRate");
                }
                else
                {
                    summary[RM.GetString("Component_DesignWaterFlowRate")] = TPDSummary.ConvertDoubleForReport(this.DesignWaterFlowRate, TasConv.UnitType.typeVolumeFlowRate);
                }

                // Converted once and reused. For Value it is shown alone. For the other sources it
                // follows a source label and a space, for example the peak external label, then "
                // ", then the converted wetbulb.
                var dwbsum = TPDSummary.ConvertDoubleForReport(this.DesignExternalWetbulb, TasConv.UnitType.typeTemperature);
                if (DesignExternalWetbulbSource == DesignExternalDBSource.Value)
                {
                    summary[RM.GetString("Component_DesignWetbulbTemperature")] = dwbsum;
                }
                else if (DesignExternalWetbulbSource == DesignExternalDBSource.PeakExternal)
                {
                    summary[RM.GetString("Component_DesignWetbulbTemperature")] = RM.GetString("Component_PeakExternalTemperature") + " " + dwbsum;
                }
                else //MaxOpTemp
                {
                    // This is a bare else, so any source other than Value or PeakExternal lands
                    // here, and only this branch adds a limiting wetbulb row.
                    summary[RM.GetString("Component_DesignWetbulbTemperature")] = RM.GetString("Component_MaxOperatingTemperature") + " " + dwbsum;
                    summary[RM.GetString("Component_LimitingWetbulb")] = TPDSummary.ConvertDoubleForReport(this.LimitingWetbulb, TasConv.UnitType.typeTemperature);
                }

                summary[RM.GetString("Component_DesignApproach")] = TPDSummary.ConvertDoubleForReport(this.DesignApproach, TasConv.UnitType.typeTemperatureRange);
                summary[RM.GetString("Component_DesignRange")] = TPDSummary.ConvertDoubleForReport(this.DesignRange, TasConv.UnitType.typeTemperatureRange);
            }
            // Drift loss, blowdown ratio and ancillary load are written in every mode, after all
            // the conditional rows.
            summary[RM.GetString("Component_DriftLossAtMaxAirFlow")] = TPDSummary.ConvertDoubleForReport(this.WaterDriftLoss, TasConv.UnitType.typePercentage);
            summary[RM.GetString("Component_BlowdownConcentrationRatio")] = TPDSummary.ConvertDoubleForReport(this.BlowdownConcentrationRatio, TasConv.UnitType.typeDimensionless);
            summary[RM.GetString("Component_AncillaryLoad")] = TPDSummary.SummariseProfileData(this.AncillaryLoad, TasConv.UnitType.typeElectricalPower);
            // With Value sizing and a surface area that isn't sized, and assuming all labels
            // differ, the result has 15 rows: 3 from the initializer, pressure drop, 6 fixed rows,
            // 2 air flow rows, and these last 3.
            return summary;
        }
        #endregion

        #region IComponentResults
        /// <summary>
        /// Consumption, fan and ancillary totals use large electrical energy units. Water use is
        /// passed false with a small volume unit, unlike the true passed for the other four.
        /// </summary>
        public Dictionary<string, string> GetResultsSummary()
        {
            //This returns a dictionary with a title and the annual value.
            //The value includes the value and units as a string.
            return new Dictionary<string, string>
            {
                { EnumExtensions.ToFullString(SystemsResultType.CoolingOutput), TPDSummary.SummariseAnnualResult(this, SystemsResultType.CoolingOutput, true, TasConv.UnitType.typeThermalEnergyLarge)},
                { EnumExtensions.ToFullString(SystemsResultType.TotalConsumption), TPDSummary.SummariseAnnualResult(this, SystemsResultType.TotalConsumption, true, TasConv.UnitType.typeElectricalEnergyLarge)},
                { EnumExtensions.ToFullString(SystemsResultType.FanLoad), TPDSummary.SummariseAnnualResult(this, SystemsResultType.FanLoad, true, TasConv.UnitType.typeElectricalEnergyLarge)},
                { EnumExtensions.ToFullString(SystemsResultType.AncillaryLoad), TPDSummary.SummariseAnnualResult(this, SystemsResultType.AncillaryLoad, true, TasConv.UnitType.typeElectricalEnergyLarge)},
                { EnumExtensions.ToFullString(SystemsResultType.WaterUse), TPDSummary.SummariseAnnualResult(this, SystemsResultType.WaterUse, false, TasConv.UnitType.typeVolumeSmall)}
            };
        }
        #endregion
    }
}
