using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using TPD;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public class PipeLossComponent : Data.ResultExtraction.TPDCalc.Components.Plant.PlantComponent
    {
        public override List<SystemsResultType> AvailableResults
        {
            get
            {
                // A new list is built on each access, so callers may change it without affecting
                // other callers.
                return new List<SystemsResultType>
                {
                    SystemsResultType.FlowRate,
                    SystemsResultType.Pressure,
                    SystemsResultType.Temperature,
                    SystemsResultType.HeatLoss
                };
            }
        }

        /// <summary>
        ///     The pressure drop for which the component was designed.
        /// </summary>
        public double DesignPressureDrop
        {
            // Every property below reads and writes the COM object directly, so nothing is cached
            // and each value reflects the live simulation model.
            get => COMComponent.DesignPressureDrop;
            set { COMComponent.DesignPressureDrop = value; }
        }

        /// <summary>
        ///     The capacity for which the component was designed.
        /// </summary>
        public double Capacity
        {
            get => COMComponent.Capacity;
            set { COMComponent.Capacity = value; }
        }

        /// <summary>
        ///     Length of the pipe
        /// </summary>
        public double Length
        {
            // The COM member is lower-case "length", unlike its neighbours; the dynamic binding
            // only resolves at run time, so a wrong name fails then and not at compile time.
            get => COMComponent.length;
            set { COMComponent.length = value; }
        }

        /// <summary>
        ///     Inlet diameter
        /// </summary>
        public double PipeDiamIn
        {
            get => COMComponent.PipeDiamIn;
            set { COMComponent.PipeDiamIn = value; }
        }

        /// <summary>
        ///     Outlet diameter
        /// </summary>
        public double PipeDiamOut
        {
            get => COMComponent.PipeDiamOut;
            set { COMComponent.PipeDiamOut = value; }
        }

        /// <summary>
        ///     Thermal conductivity of the pipe
        /// </summary>
        public double PipeConductivity
        {
            get => COMComponent.PipeConductivity;
            set { COMComponent.PipeConductivity = value; }
        }

        /// <summary>
        ///     Thickness of the pipe insulation
        /// </summary>
        public double InsThickness
        {
            get => COMComponent.InsThickness;
            set { COMComponent.InsThickness = value; }
        }

        /// <summary>
        ///     Thermal conductivity of the insulation
        /// </summary>
        public double InsConductivity
        {
            get => COMComponent.InsConductivity;
            set { COMComponent.InsConductivity = value; }
        }

        /// <summary>
        ///     Thermal conductivity of the ground in which the pipe is buried
        /// </summary>
        public double GroundConductivity
        {
            // The COM members use the "Gr" prefix for the ground properties that follow.
            get => COMComponent.GrConductivity;
            set { COMComponent.GrConductivity = value; }
        }

        /// <summary>
        ///     Specific heat capacity of the ground in which the pipe is buried
        /// </summary>
        public double GroundHeatCapacity
        {
            get => COMComponent.GrHeatCapacity;
            set { COMComponent.GrHeatCapacity = value; }
        }

        /// <summary>
        ///     Density of the ground in which the pipe is buried
        /// </summary>
        public double GroundDensity
        {
            get => COMComponent.GrDensity;
            set { COMComponent.GrDensity = value; }
        }

        /// <summary>
        ///     Temperature of the ground in which the pipe is buried
        /// </summary>
        public double GroundTemp
        {
            get => COMComponent.GrTemp;
            set { COMComponent.GrTemp = value; }
        }

        /// <summary>
        ///     Ambient temperature of the pipe
        /// </summary>
        public ProfileData AmbientTemp =>
            new ProfileData(COMComponent.AmbTemp);

        /// <summary>
        ///     Is the pipe underground
        /// </summary>
        public bool IsUnderground
        {
            get
            {
                // The COM property comes back as a dynamic value that may be an int or a bool, so
                // both shapes are handled.
                var isUnderground = COMComponent.IsUnderground;
                // Any non-zero integer counts as underground, and only zero means above ground.
                if (isUnderground is int)
                    return isUnderground != 0;
                // Any value that is neither int nor bool makes this cast throw
                // InvalidCastException.
                return (bool)isUnderground;
            }
            set { COMComponent.IsUnderground = value; }
        }

        /// <summary>
        ///     Gets the available plant results for the component and specified parameters.
        /// </summary>
        /// <param name="result">The result for which to return the results.</param>
        /// <param name="period">The time period for which to return the results.</param>
        /// <param name="combiner">The combiner for which to return the results.</param>
        public override double[] GetResultsData(SystemsResultType result,
            TPD.tpdResultsPeriod period,
            TPD.tpdCombinerType combiner)
        {
            int column;

            // Flow, pressure and temperature share the column layout common to plant components,
            // so their index comes from the base class.
            if (result == SystemsResultType.FlowRate ||
                result == SystemsResultType.Pressure ||
                result == SystemsResultType.Temperature)
                column = GetPlantBaseColumnIndex(result);
            else if (result == SystemsResultType.HeatLoss)
                column = 4;
            else
                throw new ArgumentException($"{result.ToFullString()} is not listed as a result for a {Type.ToFullString()}");

            // The chosen column is read from the simulation results and aggregated over the period
            // with the given combiner.
            return COMHelpers.GetResultsDataFromSystems(COMComponent, column, period, combiner);
        }

        /// <summary>
        /// The component type is fixed to PipeLossComponent so the base class reports this type in
        /// its error messages and lookups.
        /// </summary>
        public PipeLossComponent(TPD.PipeLossComponent comComponent) : base(SystemsComponentType.PipeLossComponent,
            comComponent)
        {

        }
    }
}
