using System;
using TPD;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    /// <summary>
    /// The C# wrapper for a <c>Fluid</c> COM instance
    /// </summary>
    public class Fluid
    {
        /// <summary>
        /// The COM <c>Fluid</c> instance that this object wraps
        /// </summary>
        public TPD.fluid COMFluid { get; }

        public string Name
        {
            get => COMFluid.Name;
            set => COMFluid.Name = value;
        }

        public string Description
        {
            get => COMFluid.Description;
            set => COMFluid.Description = value;
        }

        public string GUID
        {
            // The GUID is read and written as a plain string; no format check is made before it is
            // sent to COM.
            get => COMFluid.GUID;
            set => COMFluid.GUID = value;
        }

        public double SpecificHeatCapacity
        {
            get => COMFluid.SpecificHeatCapacity;
            // No range checks are made on these physical values, so any double, including zero or
            // negative, is passed to COM as given.
            set => COMFluid.SpecificHeatCapacity = value;
        }

        public double Density
        {
            get => COMFluid.Density;
            set => COMFluid.Density = value;
        }

        public double FreezingPoint
        {
            get => COMFluid.FreezingPoint;
            set => COMFluid.FreezingPoint = value;
        }

        /// <summary>
        /// Initialises a new instance of the <c>Fluid</c> wrapper class to wrap the specified COM object
        /// </summary>
        /// <param name="comFluid">The COM <c>Fluid</c> instance to wrap</param>
        /// <exception cref="ArgumentNullException">Thrown if a "null" value is passed in for the COM object</exception>
        public Fluid(TPD.fluid comFluid)
        {
            // Rejecting null here means every property can reach COMFluid without its own check.
            COMFluid = comFluid ?? throw new ArgumentNullException(nameof(comFluid));
        }
    }
}
