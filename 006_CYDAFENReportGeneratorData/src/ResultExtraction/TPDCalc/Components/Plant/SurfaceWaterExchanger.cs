using CYDAFEN.ReportGenerator.Data.Enums;
using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    /// <summary>
    /// Wrapper class for the TPD SurfaceWaterExchanger Class
    /// </summary>
    public class SurfaceWaterExchanger : PlantComponent
    {
        #region Properties

        /// <inheritdoc/>
        public override List<SystemsResultType> AvailableResults
        {
            // Every type listed here must also be handled in GetResultsData, or requesting it
            // throws an ArgumentException.
            get { return new List<SystemsResultType> { SystemsResultType.FlowRate, SystemsResultType.Pressure, SystemsResultType.Temperature, SystemsResultType.Load, SystemsResultType.PondTemp }; }
        }

        /// <summary>
        /// Design Pressure Drop
        /// </summary>
        public double DesignPressureDrop
        {
            // Reads and writes go straight to the COM object with no range checks, so any
            // validation is left to the plant model.
            get { return COMComponent.DesignPressureDrop; }
            set { COMComponent.DesignPressureDrop = value; }
        }

        /// <summary>
        /// Capacity
        /// </summary>
        public double Capacity
        {
            get { return COMComponent.Capacity; }
            set { COMComponent.Capacity = value; }
        }

        /// <summary>
        /// Efficiency
        /// </summary>
        public ProfileData Efficiency => new ProfileData(COMComponent.Efficiency);

        /// <summary>
        /// Pond Volume
        /// </summary>
        public double PondVolume
        {
            get { return COMComponent.PondVolume; }
            set { COMComponent.PondVolume = value; }
        }

        /// <summary>
        /// Pond Surface Area
        /// </summary>
        public double PondSurfaceArea
        {
            get { return COMComponent.PondSurfaceArea; }
            set { COMComponent.PondSurfaceArea = value; }
        }

        /// <summary>
        /// Pond Perimeter
        /// </summary>
        public double PondPerimeter
        {
            get { return COMComponent.PondPerimeter; }
            set { COMComponent.PondPerimeter = value; }
        }

        /// <summary>
        /// Ground Conductivity
        /// </summary>
        public double GroundConductivity
        {
            get { return COMComponent.GroundConductivity; }
            set { COMComponent.GroundConductivity = value; }
        }

        /// <summary>
        /// Water Table Depth
        /// </summary>
        public double WaterTableDepth
        {
            get { return COMComponent.WaterTableDepth; }
            set { COMComponent.WaterTableDepth = value; }
        }

        #endregion

        #region Methods

        /// <summary>
        /// Get the results of the SurfaceWaterExchanger for a specific profile
        /// </summary>
        /// <param name="result">The result type for the plant component to retrieve</param>
        /// <param name="period">The TPD period of the result to retrieve</param>
        /// <param name="combiner">The TPD combiner of the result to retrieve</param>
        /// <returns>A double[] with the results</returns>
        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            int types;
            switch (result)
            {
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                    // Flow rate, pressure and temperature share the column layout common to plant
                    // components, so their index comes from the base class.
                    types = GetPlantBaseColumnIndex(result);
                    break;
                case SystemsResultType.Load:
                    // Load and pond temperature are specific to this exchanger, so their column
                    // indices are fixed here instead of coming from the shared plant base lookup.
                    types = 4;
                    break;
                case SystemsResultType.PondTemp:
                    types = 5;
                    break;
                default:
                    // Any result outside the switch is rejected rather than read, so a type
                    // missing from AvailableResults fails loudly here.
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + this.Type.ToFullString());
            }

            // The index picks which result column the shared helper reads from the COM component,
            // so it must match that component's column layout: base columns for flow, pressure and
            // temperature, then 4 for load and 5 for pond temperature.
            return COMHelpers.GetResultsDataFromSystems(COMComponent, types, period, combiner);
        }

        #endregion

        /// <summary>
        /// The component type passed to the base is what the ArgumentException message reports for
        /// this wrapper.
        /// </summary>
        public SurfaceWaterExchanger(TPD.SurfaceWaterExchanger comComponent) : base(SystemsComponentType.SurfaceWaterExchanger, comComponent)
        {
        }
    }
}
