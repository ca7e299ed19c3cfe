/*
 * Turns a surface water exchanger component into report text. It writes a pressure drop row from
 * the shared helper, followed by efficiency, pond geometry and ground rows. No results are
 * reported.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class SurfaceWaterExchangerReport : SurfaceWaterExchanger, ITPDComponentForReports
    {
        /// <summary>
        /// Throws InvalidCastException unless COMComponent holds a TPD.SurfaceWaterExchanger.
        /// </summary>
        public SurfaceWaterExchangerReport(SurfaceWaterExchanger component) : base((TPD.SurfaceWaterExchanger)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            var summary = new Dictionary<string, string>();

            // The pair's Key becomes the row label. Every later row is set by indexer, so a later
            // row with an equal label would replace this one.
            var pressureDrop = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop, Capacity, "");
            summary[pressureDrop.Key] = pressureDrop.Value;

            summary[RM.GetString("Component_Efficiency")] = TPDSummary.SummariseProfileData(Efficiency, TasConv.UnitType.typeDimensionless);
            summary[RM.GetString("Component_PondVolume")] = TPDSummary.ConvertDoubleForReport(PondVolume, TasConv.UnitType.typeVolume);
            summary[RM.GetString("Component_PondSurfaceArea")] = TPDSummary.ConvertDoubleForReport(PondSurfaceArea, TasConv.UnitType.typeArea);
            summary[RM.GetString("Component_PondPerimeter")] = TPDSummary.ConvertDoubleForReport(PondPerimeter, TasConv.UnitType.typeDistance);
            summary[RM.GetString("Component_GroundConductivity")] = TPDSummary.ConvertDoubleForReport(GroundConductivity, TasConv.UnitType.typeConductivity);
            summary[RM.GetString("Component_WaterTableDepthBeneathPond")] = TPDSummary.ConvertDoubleForReport(WaterTableDepth, TasConv.UnitType.typeDistance);

            return summary;
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            // Returns null, not an empty dictionary, so callers must test for null before reading
            // results.
            return null;
        }
    }
}
