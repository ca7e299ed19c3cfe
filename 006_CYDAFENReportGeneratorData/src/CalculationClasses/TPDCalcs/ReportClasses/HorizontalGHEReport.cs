/*
 * Builds the report rows for a horizontal ground heat exchanger from the component's underlying
 * COM object, covering its ground properties and pipe geometry. GetPropertySummary fills a
 * dictionary keyed by localised labels from RM, and TPDSummary formats each value in report units.
 * GetResultsSummary supplies no results.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class HorizontalGHEReport : HorizontalGHE, ITPDComponentForReports
    {
        /// <summary>
        /// Rebuilds the component around the same COM object cast to TPD.HorizontalGHE, so every
        /// property read below goes to that object. The cast throws InvalidCastException if the
        /// wrapped object is of another type.
        /// </summary>
        public HorizontalGHEReport(HorizontalGHE component) : base((TPD.HorizontalGHE)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            var propertyDict = new Dictionary<string, string>();

            // The pressure-drop summary comes back as a key-value pair. Its label is therefore
            // decided by TPDSummary rather than taken from RM here, and the key is used exactly as
            // returned, without trimming.
            var design = TPDSummary.SummariseDesignPressureDrop(
                 DesignPressureDrop, Capacity);
            propertyDict[design.Key] = design.Value;

            // Indexer assignment overwrites rather than throws. If two resource labels resolved to
            // the same text, the later row would silently replace the earlier one.
            propertyDict[RM.GetString("Component_GroundDensity")] = TPDSummary.ConvertDoubleForReport(
                GroundDensity, TasConv.UnitType.typeDensity);

            propertyDict[RM.GetString("Component_GroundHeatCapacity")] = TPDSummary.ConvertDoubleForReport(
                GroundHeatCap, TasConv.UnitType.typeSHC);

            propertyDict[RM.GetString("Component_GroundConductivity")] = TPDSummary.ConvertDoubleForReport(
                GroundConductivity, TasConv.UnitType.typeConductivity);

            propertyDict[RM.GetString("Component_GroundSolarReflectance")] = TPDSummary.ConvertDoubleForReport(
                GroundSolarReflectance, TasConv.UnitType.typeDimensionless);

            // Pipe diameters use the small-distance unit type, while total length, separation and
            // depth below use the ordinary distance type.
            propertyDict[RM.GetString("Component_PipeInsideDiameter")] = TPDSummary.ConvertDoubleForReport(
                PipeDiamIn, TasConv.UnitType.typeDistanceSmall);

            propertyDict[RM.GetString("Component_PipeOutsideDiameter")] = TPDSummary.ConvertDoubleForReport(
                PipeDiamOut, TasConv.UnitType.typeDistanceSmall);

            propertyDict[RM.GetString("Component_PipeConductivity")] = TPDSummary.ConvertDoubleForReport(
                PipeConductivity, TasConv.UnitType.typeConductivity);

            propertyDict[RM.GetString("Component_TotalPipeLength")] = TPDSummary.ConvertDoubleForReport(
                PipeLength, TasConv.UnitType.typeDistance);

            propertyDict[RM.GetString("Component_PipeSeperation")] = TPDSummary.ConvertDoubleForReport(
               PipeSeparation, TasConv.UnitType.typeDistance);

            propertyDict[RM.GetString("Component_PipeDepth")] = TPDSummary.ConvertDoubleForReport(
               PipeDepth, TasConv.UnitType.typeDistance);

            return propertyDict;
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            // Returns null, not an empty dictionary, so callers must check for null before reading
            // results for this component.
            return null;
        }
    }
}
