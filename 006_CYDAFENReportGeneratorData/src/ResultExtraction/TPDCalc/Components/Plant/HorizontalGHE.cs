using System;
using System.Collections.Generic;

using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;

using TPD;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    /// <summary>
    /// Class for horizontal GHE.
    /// </summary>
    public class HorizontalGHE : PlantComponent
    {
        #region Public Override Properties - Available Results

        /// <summary>
        /// List of <see cref="SystemsResultType"/> available for this component.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>()
        {
            SystemsResultType.FlowRate,
            SystemsResultType.Pressure,
            SystemsResultType.Temperature,
            SystemsResultType.Load,
            SystemsResultType.TrenchBottomTemp
        };

        #endregion

        #region Public Properties - COM Properties

        /// <summary>
        /// Value property.
        /// </summary>
        public double DesignPressureDrop
        {
            // Reads and writes go straight to the COM object with no local cache. A value read
            // after another client changes the component reflects that change.
            get => COMComponent.DesignPressureDrop;
            set => COMComponent.DesignPressureDrop = value;
        }

        /// <summary>
        /// Value property.
        /// </summary>
        public double Capacity
        {
            get => COMComponent.Capacity;
            set => COMComponent.Capacity = value;
        }

        /// <summary>
        /// Value property.
        /// </summary>
        public double GroundDensity
        {
            get => COMComponent.GroundDensity;
            set => COMComponent.GroundDensity = value;
        }

        /// <summary>
        /// Value property.
        /// </summary>
        public double GroundHeatCap
        {
            get => COMComponent.GroundHeatCap;
            set => COMComponent.GroundHeatCap = value;
        }

        /// <summary>
        /// Value property.
        /// </summary>
        public double GroundConductivity
        {
            get => COMComponent.GroundConductivity;
            set => COMComponent.GroundConductivity = value;
        }

        /// <summary>
        /// Value property.
        /// </summary>
        public double GroundSolarReflectance
        {
            get => COMComponent.GroundSolarReflectance;
            set => COMComponent.GroundSolarReflectance = value;
        }

        /// <summary>
        /// Value property.
        /// </summary>
        public double PipeDiamIn
        {
            get => COMComponent.PipeDiamIn;
            set => COMComponent.PipeDiamIn = value;
        }

        /// <summary>
        /// Value property.
        /// </summary>
        public double PipeDiamOut
        {
            get => COMComponent.PipeDiamOut;
            set => COMComponent.PipeDiamOut = value;
        }

        /// <summary>
        /// Value property.
        /// </summary>
        public double PipeConductivity
        {
            get => COMComponent.PipeConductivity;
            set => COMComponent.PipeConductivity = value;
        }

        /// <summary>
        /// Value property.
        /// </summary>
        public double PipeLength
        {
            get => COMComponent.PipeLength;
            set => COMComponent.PipeLength = value;
        }

        /// <summary>
        /// Value property.
        /// </summary>
        public double PipeSeparation
        {
            get => COMComponent.PipeSeparation;
            set => COMComponent.PipeSeparation = value;
        }

        /// <summary>
        /// Value property.
        /// </summary>
        public double PipeDepth
        {
            get => COMComponent.PipeDepth;
            set => COMComponent.PipeDepth = value;
        }

        #endregion

        #region Public Override Method - Get Results Data

        /// <summary>
        /// Gets the results data for a given result type.
        /// </summary>
        /// <param name="result">The <see cref="SystemsResultType"/> to get.</param>
        /// <param name="period">The <see cref="tpdResultsPeriod"/> period to get.</param>
        /// <param name="combiner">The <see cref="tpdCombinerType"/> combiner type to use.</param>
        /// <returns>Returns an array of results based on the <paramref name="result"/>.</returns>
        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period,
            tpdCombinerType combiner)
        {
            int index;
            switch (result)
            {
                // Flow rate, pressure and temperature are shared by all plant components, so their
                // column positions come from the base class instead of being hard-coded here.
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                    index = GetPlantBaseColumnIndex(result);
                    break;
                // Load uses the fixed column 4 rather than the base lookup, because its position
                // is specific to this component's result layout.
                case SystemsResultType.Load:
                    index = 4;
                    break;
                // Column 5 holds the trench-bottom temperature, which only a horizontal exchanger
                // reports. It sits after the shared plant columns and the load column.
                case SystemsResultType.TrenchBottomTemp:
                    index = 5;
                    break;
                // Any type outside AvailableResults ends up here. Callers should check
                // AvailableResults first, since an unsupported type throws instead of returning an
                // empty array.
                default:
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " +
                            Type.ToFullString());
            }

            // Every case above either assigns index or throws, so the lookup here never runs with
            // an unset column.
            return HelperMethods.COMHelpers.GetResultsDataFromSystems(COMComponent, index, period, combiner);
        }

        #endregion

        /// <summary>
        /// The base class stores comComponent as COMComponent, and every property and result read
        /// in this class goes through it.
        /// </summary>
        public HorizontalGHE(TPD.HorizontalGHE comComponent) : base(SystemsComponentType.HorizontalGHE, comComponent)
        {
        }
    }
}
