/*
 * Builds the property rows for a pipe loss component: pressure drop, length, pipe and insulation
 * dimensions and conductivities. It then adds either ground properties or an ambient temperature,
 * depending on IsUnderground. TPDSummary converts the values to report units, and RM resource
 * strings supply the labels. GetResultsSummary provides no results.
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
    public class PipeLossComponentReport : PipeLossComponent, ITPDComponentForReports
    {
        /// <summary>
        /// Wraps the same COM object, cast to TPD.PipeLossComponent. The cast throws
        /// InvalidCastException if the object is of another type.
        /// </summary>
        public PipeLossComponentReport(PipeLossComponent component) : base((TPD.PipeLossComponent)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            var propertyDict = new Dictionary<string, string>();

            var design = TPDSummary.SummariseDesignPressureDrop(
                DesignPressureDrop, Capacity);
            // Trailing spaces are trimmed from the helper's pressure-drop key before it becomes
            // the label.
            propertyDict[design.Key.TrimEnd(' ')] = design.Value;

            propertyDict[RM.GetString("Component_Length")]
                = TPDSummary.ConvertDoubleForReport(Length, TasConv.UnitType.typeDistance);

            propertyDict[RM.GetString("Component_PipeInsideDiameter")]
                = TPDSummary.ConvertDoubleForReport(PipeDiamIn, TasConv.UnitType.typeDistanceSmall);

            propertyDict[RM.GetString("Component_PipeOutsideDiameter")]
                = TPDSummary.ConvertDoubleForReport(PipeDiamOut, TasConv.UnitType.typeDistanceSmall);

            propertyDict[RM.GetString("Component_PipeConductivity")]
                = TPDSummary.ConvertDoubleForReport(PipeConductivity, TasConv.UnitType.typeConductivity);

            propertyDict[RM.GetString("Component_InsulationConductivity")]
               = TPDSummary.ConvertDoubleForReport(InsConductivity, TasConv.UnitType.typeConductivity);

            // Insulation thickness uses the small-distance unit type, like the pipe diameters,
            // whereas pipe length uses the ordinary distance type.
            propertyDict[RM.GetString("Component_InsulationThickness")]
                = TPDSummary.ConvertDoubleForReport(InsThickness, TasConv.UnitType.typeDistanceSmall);

            // Underground pipes exchange heat with the ground, so this branch reports ground
            // conductivity, heat capacity, density and undisturbed temperature. The heat exchanger
            // type row records which branch was taken.
            if (IsUnderground)
            {
                propertyDict[RM.GetString("Component_HeatExchangerType")]
                    = RM.GetString("Component_WithGround");

                propertyDict[RM.GetString("Component_GroundConductivity")] =
                    TPDSummary.ConvertDoubleForReport(GroundConductivity, TasConv.UnitType.typeConductivity);

                propertyDict[RM.GetString("Component_GroundHeatCapacity")] =
                    TPDSummary.ConvertDoubleForReport(GroundHeatCapacity, TasConv.UnitType.typeSHC);

                propertyDict[RM.GetString("Component_GroundDensity")] =
                    TPDSummary.ConvertDoubleForReport(GroundDensity, TasConv.UnitType.typeDensity);

                // A value of exactly -1000 marks the ground temperature as following ground water.
                // Any other value is converted to the report's temperature units.
                string groundTempString = GroundTemp == -1000
                    ? RM.GetString("Component_AsGroundWaterTemp")
                    : TPDSummary.ConvertDoubleForReport(GroundTemp, TasConv.UnitType.typeTemperature);

                propertyDict[RM.GetString("Component_UndisturbedGroundTemperature")]
                     = groundTempString;
            }
            else
            {
                // Above-ground pipes report only an ambient temperature profile, so none of the
                // ground rows appear in this case.
                propertyDict[RM.GetString("Component_HeatExchangerType")]
                    = RM.GetString("Component_WithAir");

                propertyDict[RM.GetString("Component_AmbientTemp")] =
                    TPDSummary.SummariseProfileData(AmbientTemp, TasConv.UnitType.typeTemperature);
            }

            return propertyDict;
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            // Returns null, not an empty dictionary, so callers must check for null before reading
            // results.
            return null;
        }
    }
}
