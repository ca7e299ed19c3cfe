/*
 * Wraps a TPD slinky coil COM object so report code can read and write its design properties and
 * pull its simulation results. The properties pass straight through to the COM object held by the
 * base class. GetResultsData maps each supported result type to a results column index and hands
 * the read to COMHelpers.
 */
using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.Enums;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    /// <summary>
    /// Class containing properties for TPD SlinkyCoil components
    /// </summary>
    public class SlinkyCoil : PlantComponent
    {
        //Available data
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>
        {
            SystemsResultType.FlowRate,
            SystemsResultType.Pressure,
            SystemsResultType.Temperature,
            SystemsResultType.Load,
            SystemsResultType.TrenchBottomTemp,
        };


        #region COM Interop properties
        /// <summary>
        /// Each property reads and writes the COM object directly with no local copy, so a get
        /// always returns the COM object's current value.
        /// </summary>
        public double DesignPressureDrop { get => COMComponent.DesignPressureDrop; set => COMComponent.DesignPressureDrop = value; }
        public double Capacity { get => COMComponent.Capacity; set => COMComponent.Capacity = value; }
        public double GroundDensity { get => COMComponent.GroundDensity; set => COMComponent.GroundDensity = value; }
        public double GroundHeatCap { get => COMComponent.GroundHeatCap; set => COMComponent.GroundHeatCap = value; }
        public double GroundConductivity { get => COMComponent.GroundConductivity; set => COMComponent.GroundConductivity = value; }
        public double GroundSolarReflectance { get => COMComponent.GroundSolarReflectance; set => COMComponent.GroundSolarReflectance = value; }
        public double PipeDiamIn { get => COMComponent.PipeDiamIn; set => COMComponent.PipeDiamIn = value; }
        public double PipeDiamOut { get => COMComponent.PipeDiamOut; set => COMComponent.PipeDiamOut = value; }
        public double PipeConductivity { get => COMComponent.PipeConductivity; set => COMComponent.PipeConductivity = value; }
        public double LoopPitch { get => COMComponent.LoopPitch; set => COMComponent.LoopPitch = value; }
        public double LoopWidth { get => COMComponent.LoopWidth; set => COMComponent.LoopWidth = value; }
        public double LoopHeight { get => COMComponent.LoopHeight; set => COMComponent.LoopHeight = value; }
        public bool IsUprightCoil
        {
            get
            {
                // The COM object may report this flag as an int rather than a bool.
                var isUpright = COMComponent.IsUprightCoil;
                // An int is turned into a bool by testing against zero, so 1 or -1 gives true and
                // 0 gives false.
                if (isUpright is int) return isUpright != 0;
                return isUpright;
            }
            // The setter always writes a bool, whatever type the getter may get back.
            set => COMComponent.IsUprightCoil = value;
        }
        public double FillDensity { get => COMComponent.FillDensity; set => COMComponent.FillDensity = value; }
        public double FillHeatCap { get => COMComponent.FillHeatCap; set => COMComponent.FillHeatCap = value; }
        public double FillConductivity { get => COMComponent.FillConductivity; set => COMComponent.FillConductivity = value; }
        public double TrenchLength { get => COMComponent.TrenchLength; set => COMComponent.TrenchLength = value; }
        public double TrenchDepth { get => COMComponent.TrenchDepth; set => COMComponent.TrenchDepth = value; }
        public double TrenchWidth { get => COMComponent.TrenchWidth; set => COMComponent.TrenchWidth = value; }
        #endregion


        #region Additional data


        /// <summary>
        /// Picks a column index from the result type, then reads that column for the given period
        /// and combiner, for example Load reads column 4.
        /// </summary>
        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            // This starting value is never used, since every case either overwrites it or throws.
            int pipeIndex = 0;

            switch (result)
            {
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                    // These three result types share their column layout with other plant
                    // components, so the base class supplies the index.
                    pipeIndex = GetPlantBaseColumnIndex(result);
                    break;
                case SystemsResultType.Load:
                    // Load uses a fixed column index specific to this component instead of the
                    // base mapping.
                    pipeIndex = 4;
                    break;
                case SystemsResultType.TrenchBottomTemp:
                    pipeIndex = 5;
                    break;
                // Any result type not in AvailableResults throws, naming both the result and this
                // component's type.
                default:
                    throw new ArgumentException($"{result.ToFullString()} is not listed as a result for a {Type.ToFullString()}");
            }

            return COMHelpers.GetResultsDataFromSystems(COMComponent, pipeIndex, period, combiner);
        }

        #endregion

        /// <summary>
        /// Passing SlinkyCoil as the component type is what gives Type its value in the error
        /// message above.
        /// </summary>
        public SlinkyCoil(TPD.SlinkyCoil comComponent) :
            base(SystemsComponentType.SlinkyCoil, comComponent)
        {

        }
    }
}
