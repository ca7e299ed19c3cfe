/*
 * Turns a slinky coil component into report text: a property dictionary covering pressure drop,
 * ground, pipe and trench values. The loop dimension shown is chosen by coil orientation. No
 * results are reported, since GetResultsSummary returns null.
 */
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs.ReportClasses
{
    public class SlinkyCoilReport : SlinkyCoil, ITPDComponentForReports
    {
        /// <summary>
        /// Throws InvalidCastException unless COMComponent holds a TPD.SlinkyCoil.
        /// </summary>
        public SlinkyCoilReport(SlinkyCoil component) : base((TPD.SlinkyCoil)component.COMComponent) { }

        public Dictionary<string, string> GetPropertySummary()
        {
            var summary = new Dictionary<string, string>();

            // DesignPressureDrop and Capacity are summarised together into a single row. Its label
            // comes from the helper's returned pair rather than from an RM lookup.
            var pressureDrop = TPDSummary.SummariseDesignPressureDrop(DesignPressureDrop, Capacity, "");
            // This row is written first, so a later row with the same label would overwrite its
            // value through the indexer.
            summary[pressureDrop.Key] = pressureDrop.Value;

            summary[RM.GetString("Component_GroundDensity")] = TPDSummary.ConvertDoubleForReport(GroundDensity, TasConv.UnitType.typeDensity);
            summary[RM.GetString("Component_GroundHeatCapacity")] = TPDSummary.ConvertDoubleForReport(GroundHeatCap, TasConv.UnitType.typeSHC);
            summary[RM.GetString("Component_GroundConductivity")] = TPDSummary.ConvertDoubleForReport(GroundConductivity, TasConv.UnitType.typeConductivity);
            summary[RM.GetString("Component_GroundSolarReflectance")] = TPDSummary.ConvertDoubleForReport(GroundSolarReflectance, TasConv.UnitType.typeDimensionless);

            summary[RM.GetString("Component_PipeInsideDiameter")] = TPDSummary.ConvertDoubleForReport(PipeDiamIn, TasConv.UnitType.typeDistanceSmall);
            summary[RM.GetString("Component_PipeOutsideDiameter")] = TPDSummary.ConvertDoubleForReport(PipeDiamOut, TasConv.UnitType.typeDistanceSmall);
            summary[RM.GetString("Component_PipeConductivity")] = TPDSummary.ConvertDoubleForReport(PipeConductivity, TasConv.UnitType.typeConductivity);

            summary[RM.GetString("Component_TrenchLength")] = TPDSummary.ConvertDoubleForReport(TrenchLength, TasConv.UnitType.typeDistance);
            summary[RM.GetString("Component_TrenchDepth")] = TPDSummary.ConvertDoubleForReport(TrenchDepth, TasConv.UnitType.typeDistance);
            summary[RM.GetString("Component_LoopPitchDisplacement")] = TPDSummary.ConvertDoubleForReport(LoopPitch, TasConv.UnitType.typeDistance);
            // Only one loop dimension is reported. Upright coils show loop height and flat coils
            // show loop width, and the other is left out.
            if (IsUprightCoil)
            {
                summary[RM.GetString("Component_CoilConfiguration")] = RM.GetString("Component_UprightVertical");
                summary[RM.GetString("Component_LoopHeight")] = TPDSummary.ConvertDoubleForReport(LoopHeight, TasConv.UnitType.typeDistance);
            }
            else
            {
                summary[RM.GetString("Component_CoilConfiguration")] = RM.GetString("Component_FlatHorizontal");
                summary[RM.GetString("Component_LoopWidth")] = TPDSummary.ConvertDoubleForReport(LoopWidth, TasConv.UnitType.typeDistance);
            }

            return summary;
        }

        public Dictionary<string, string> GetResultsSummary()
        {
            // Returns null rather than an empty dictionary, so any caller must check for null
            // before enumerating.
            return null;
        }
    }
}
