/*
 * Wraps a TPD COM pump so report code can read and set its design values and pull its time-series
 * results. Each property passes straight through to COMComponent. GetResultsData maps a requested
 * result type to a systems results column, then lets COMHelpers fetch the data for the chosen
 * period and combiner.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using System;
using System.Collections.Generic;
using TPD;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public class Pump : PlantComponent
    {
        /// <summary>
        /// A new list is built on each read, so a caller that edits it changes nothing here; its
        /// four entries are exactly the cases GetResultsData accepts.
        /// </summary>
        public override List<SystemsResultType> AvailableResults { get { return new List<SystemsResultType> { SystemsResultType.FlowRate, SystemsResultType.Pressure, SystemsResultType.Temperature, SystemsResultType.Load }; } }
        // Pressure
        public double Pressure
        {
            // Nothing is cached, so each read or write goes to the COM object.
            get { return COMComponent.Pressure; }
            set { COMComponent.Pressure = value; }
        }

        // DesignFlowRate
        public double DesignFlowRate
        {
            get { return COMComponent.DesignFlowRate; }
            set { COMComponent.DesignFlowRate = value; }
        }

        // Capacity
        public double Capacity
        {
            get { return COMComponent.Capacity; }
            set { COMComponent.Capacity = value; }
        }

        // ControlType
        public tpdFanControlType ControlType
        {
            // The COM value is cast on read, while the setter assigns the enum value directly.
            get { return (tpdFanControlType)COMComponent.ControlType; }
            set { COMComponent.ControlType = value; }         
        }

        // OverallEfficiency
        public ProfileData OverallEfficiency
        {
            // Each read wraps the COM profile in a new ProfileData rather than reusing a stored
            // one.
            get { return new ProfileData(COMComponent.OverallEfficiency); }
        }

        // PartLoad
        public ProfileData PartLoad
        {
            get { return new ProfileData(COMComponent.PartLoad); }
        }



        #region Other Methods

        // Gets the results from the GetResultsDataFromSystems method
        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            int column;
            switch (result)
            {
                // Get the appropriate column from the base class method
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                    column = GetPlantBaseColumnIndex(result);
                    break;
                // Load is fixed at column 4 rather than taken from the base class lookup.
                case SystemsResultType.Load:
                    column = 4;
                    break;
                default:
                    // Any other result throws, naming both the result and the component type.
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());
            }

            // Get results for the pump
            return COMHelpers.GetResultsDataFromSystems(COMComponent, column, period, combiner);
        }

        #endregion

        #region Constructor

        /// <summary>
        /// Hands the COM pump to the base class together with the Pump component type.
        /// </summary>
        public Pump(TPD.Pump comComponent) : base(SystemsComponentType.Pump, comComponent) { }

        #endregion
    }
}
