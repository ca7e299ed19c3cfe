/*
 * Wraps a TPD damper COM object as an air-side system component. Its design settings are
 * properties that read and write the underlying COM component directly. GetResultsData maps each
 * supported air-side result type to a results column and fetches the series through COMHelpers. A
 * damper has no primary plant collection: reading it returns null and setting it always throws.
 */
using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;


namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    public class Damper : SystemComponent
    {
        /// <summary>
        /// Builds a new list on every read; it holds the same eight result types that
        /// GetResultsData accepts, so the two must be kept in step.
        /// </summary>
        public override List<SystemsResultType> AvailableResults
        {
            get
            {
                return new List<SystemsResultType>
                {
                    SystemsResultType.FlowRate,

                    SystemsResultType.Pressure,

                    SystemsResultType.Temperature,
                    SystemsResultType.HumidityRatio,
                    SystemsResultType.RelativeHumidity,
                    SystemsResultType.Wetbulb,
                    SystemsResultType.Enthalpy,

                    SystemsResultType.Pollutant,
                };
            }
        }

        /// <summary>
        /// These properties pass values straight to and from COMComponent, with no validation or
        /// caching on this side.
        /// </summary>
        public double Capacity
        {
            get { return COMComponent.Capacity; }
            set { COMComponent.Capacity = value; }
        }
        public double DesignCapacitySignal
        {
            get { return COMComponent.DesignCapacitySignal; }
            set { COMComponent.DesignCapacitySignal = value; }
        }

        /// <summary>
        /// Read-only; each read wraps the current COM value in a new SizedFlowVariable, so changes
        /// made in TPD show up on the next read.
        /// </summary>
        public SizedFlowVariable DesignFlowRate
        {
            get { return new SizedFlowVariable(COMComponent.DesignFlowRate); }
        }
        public TPD.tpdFlowRateType DesignFlowType
        {
            get { return COMComponent.DesignFlowType; }
            set { COMComponent.DesignFlowType = value; }
        }
        public SizedFlowVariable MinimumFlowRate
        {
            get { return new SizedFlowVariable(COMComponent.MinimumFlowRate); }
        }
        public TPD.tpdFlowRateType MinimumFlowType
        {
            get { return COMComponent.MinimumFlowType; }
            set { COMComponent.MinimumFlowType = value; }
        }
        public double MinimumFlowFraction
        {
            get { return COMComponent.MinimumFlowFraction; }
            set { COMComponent.MinimumFlowFraction = value; }
        }

        public double DesignPressureDrop
        {
            get { return COMComponent.DesignPressureDrop; }
            set { COMComponent.DesignPressureDrop = value; }
        }


        /// <summary>
        /// Always null, so callers must check for null before using the primary collection of a
        /// damper.
        /// </summary>
        public override PlantGroup GetPrimaryCollection()
        {
            return null;
        }

        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            int colIndex;
            // Any other result type throws ArgumentException. For example, Temperature passes this
            // check, GetAirSideBaseColumnIndex picks its column, and COMHelpers reads that column
            // for the given period and combiner.
            if (result == SystemsResultType.FlowRate ||
                result == SystemsResultType.Pressure || result == SystemsResultType.Temperature || result == SystemsResultType.HumidityRatio ||
                result == SystemsResultType.RelativeHumidity || result == SystemsResultType.Wetbulb || result == SystemsResultType.Enthalpy ||
                result == SystemsResultType.Pollutant)
            {
                colIndex = GetAirSideBaseColumnIndex(result);
            }
            else throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());

            return COMHelpers.GetResultsDataFromSystems(COMComponent, colIndex, period, combiner);
        }

        public override void SetPrimaryCollection(PlantGroup collection)
        {
            // Throws for every collection; because the message reads collection.Type, a null
            // argument raises NullReferenceException instead.
            throw new ArgumentException("Cannot set a " + collection.Type.ToFullString() + " as the primary collection of a " + Type.ToFullString() + ".");
        }

        /// <summary>
        /// Tags the component as SystemsComponentType.Damper and hands the COM damper to the base
        /// constructor.
        /// </summary>
        public Damper(TPD.Damper damper) : base(SystemsComponentType.Damper, damper)
        { }
    }
}
