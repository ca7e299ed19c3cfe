/*
 * Wraps a vertical borehole ground source for reports, turning its geometry, ground, pipe and
 * grout properties into labelled, unit-converted strings. The constructor rebuilds the base from
 * the wrapped component's COM object cast to TPD.GroundSource. GetResultsSummary returns null, so
 * callers must handle a null result.
 */
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class VerticalBoreholeReport: VerticalBorehole, ITPDComponentForReports
    {
        /// <summary>
        /// The cast throws InvalidCastException if the wrapped COMComponent is not a
        /// TPD.GroundSource.
        /// </summary>
        public VerticalBoreholeReport(VerticalBorehole component) : base((TPD.GroundSource)component.COMComponent) { }


        public Dictionary<string, string> GetPropertySummary()
        {
            // Rows are written through the indexer in display order, so a repeated label keeps
            // only its last value.
            Dictionary<string, string> dict = new Dictionary<string, string>();

           // The key returned for an empty suffix is used as is, with no trimming of trailing
           // spaces.
           var keyMeasureValuePair = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop, Capacity, "");
           dict[keyMeasureValuePair.Key] = keyMeasureValuePair.Value;
          
            dict[RM.GetString("Component_NumberOfBoreholes")] = TPDSummary.ConvertDoubleForReport(this.NumBoreholes, TasConv.UnitType.typeDimensionless);
            dict[RM.GetString("Component_BoreholeLength")] = TPDSummary.ConvertDoubleForReport(this.BhLength, TasConv.UnitType.typeDistance);
            dict[RM.GetString("Component_BoreholeDiameter")] = TPDSummary.ConvertDoubleForReport(this.BhDiameter, TasConv.UnitType.typeDistance);
            dict[RM.GetString("Component_GroundDensity")] = TPDSummary.ConvertDoubleForReport(this.GroundDensity, TasConv.UnitType.typeDensity);
            dict[RM.GetString("Component_GroundHeatCapacity")] = TPDSummary.ConvertDoubleForReport(this.GroundHeatCapacity, TasConv.UnitType.typeSHC);
            dict[RM.GetString("Component_GroundConductivity")] = TPDSummary.ConvertDoubleForReport(this.GroundConductivity, TasConv.UnitType.typeConductivity);
            // The g-function ratio uses plain ToString in the current culture, with no unit
            // conversion.
            dict[RM.GetString("Component_GFunctionReferenceRatio")] = this.GfunctionReferenceRatio.ToString();
            dict[RM.GetString("Component_PipeInsideDiameter")] = TPDSummary.ConvertDoubleForReport(this.PipeInDiameter, TasConv.UnitType.typeDistanceSmall);
            dict[RM.GetString("Component_PipeOutsideDiameter")] = TPDSummary.ConvertDoubleForReport(this.PipeOutDiameter, TasConv.UnitType.typeDistanceSmall);
            dict[RM.GetString("Component_PipeConductivity")] = TPDSummary.ConvertDoubleForReport(this.PipeConductivity, TasConv.UnitType.typeConductivity);
            dict[RM.GetString("Component_GroutThermalConductivity")] = TPDSummary.ConvertDoubleForReport(this.GroutConductivity, TasConv.UnitType.typeConductivity);

            // GroundTemp is read once into a local, so the test and the converted value use the
            // same reading.
            var groundTemp = this.GroundTemp;
            // Only exact equality with -1000 selects the as-ground-water text instead of a
            // temperature; any other value, even -999.9, is converted as a temperature.
            if (groundTemp == -1000)
            {
                dict[RM.GetString("Component_AverageGroundTemperature")] 
                    = RM.GetString("Component_AsGroundWaterTemp");
            }
            else
            {
                dict[RM.GetString("Component_AverageGroundTemperature")] 
                    = TPDSummary.ConvertDoubleForReport(groundTemp, TasConv.UnitType.typeTemperature);
            }

            return dict;
        }

        public Dictionary<string,string> GetResultsSummary()
        {
            return null;
        }
    }
}
