/*
 * Wraps a COM duct and forwards each call to it: the duct's system and parent group, the
 * components and ports at either end, sensor arcs, drawing nodes, and hourly values that can be
 * read and written. Every getter that returns an object builds a new wrapper on each call.
 * GetResultsData turns a SystemsResultType into the integer code used by
 * COMHelpers.GetResultsDataFromSystems, and passes the period and combiner through unchanged. The
 * COM duct is set once in the constructor and cannot be null.
 */
using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.Enums;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    /// <summary>
    /// The C# wrapper for a <c>Duct</c> COM instance
    /// </summary>
    public class Duct
    {
        public TPD.Duct COMDuct { get; }
        /// <summary>
        /// Builds a new list on every read, so a caller that edits the returned list does not
        /// change what later callers see; its eight entries are the cases GetResultsData accepts.
        /// </summary>
        public List<SystemsResultType> AvailableResults =>
            new List<SystemsResultType>
            {
                SystemsResultType.FlowRate,
                SystemsResultType.Pressure,
                SystemsResultType.Temperature,
                SystemsResultType.HumidityRatio,
                SystemsResultType.Wetbulb,
                SystemsResultType.RelativeHumidity,
                SystemsResultType.Enthalpy,
                SystemsResultType.Pollutant
            };

        /// <summary>
        /// Get duct's system
        /// </summary>
        /// <returns>AirSideSystem class</returns>
        public AirSideSystem GetSystem() => new AirSideSystem(COMDuct.GetSystem());

        /// <summary>
        /// Get parent component group for duct    
        /// </summary>
        /// <returns>ComponentGroup class</returns>
        public ComponentGroup GetGroup()
        {
            var nativeGroup = COMDuct.GetGroup();
            // When the duct has no parent group, this returns null instead of wrapping a null COM
            // object.
            if (nativeGroup is null)
                return null;

            return new ComponentGroup(nativeGroup);
        }
        public SystemComponent GetDownstreamComponent()
        {
            var nativeComponent = COMDuct.GetDownstreamComponent();
            // A missing neighbour yields null; otherwise the native object goes through
            // SystemComponent.FindComponentType, the same path GetUpstreamComponent uses.
            if (nativeComponent is null)
                return null;

            return SystemComponent.FindComponentType(nativeComponent, true);
        }
        public SystemComponent GetUpstreamComponent()
        {
            var nativeComponent = COMDuct.GetUpstreamComponent();
            if (nativeComponent is null)
                return null;

            return SystemComponent.FindComponentType(nativeComponent, true);
        }
        /// <summary>
        /// The port numbers give the connection point on the components that GetDownstreamComponent
        /// and GetUpstreamComponent return.
        /// </summary>
        public int GetDownstreamComponentPort() => COMDuct.GetDownstreamComponentPort();
        public int GetUpstreamComponentPort() => COMDuct.GetUpstreamComponentPort();
        public int GetSensorArcCount() => COMDuct.GetSensorArcCount();
        public SensorArc GetSensorArc(int index) => new SensorArc(COMDuct.GetSensorArc(index));
        /// <summary>
        /// GetNodePosX and GetNodePosY read one node's coordinates by index; AddNode appends a node
        /// at the given position.
        /// </summary>
        public int GetNodeCount() => COMDuct.GetNodeCount();
        public int GetNodePosX(int i) => COMDuct.GetNodePosX(i);
        public int GetNodePosY(int i) => COMDuct.GetNodePosY(i);
        public void AddNode(int x, int y) => COMDuct.AddNode(x, y);
        /// <summary>
        /// These hourly getters and setters pass the hour to the COM duct unchanged, with no range
        /// check and no one-based shift like DesignConditionLoad applies.
        /// </summary>
        public float GetTemp(int hour) => COMDuct.GetTemp(hour);
        public void SetTemp(int hour, float newValue) => COMDuct.SetTemp(hour, newValue);
        public float GetHumRat(int hour) => COMDuct.GetHumRat(hour);
        public void SetHumRat(int hour, float newValue) => COMDuct.SetHumRat(hour, newValue);
        public float GetPollutant(int hour) => COMDuct.GetPollutant(hour);
        public void SetPollutant(int hour, float newValue) => COMDuct.SetPollutant(hour, newValue);
        public float GetFlowRate(int hour) => COMDuct.GetFlowRate(hour);
        public void SetFlowRate(int hour, float newValue) => COMDuct.SetFlowRate(hour, newValue);
        public float GetPressure(int hour) => COMDuct.GetPressure(hour);
        public void SetPressure(int hour, float newValue) => COMDuct.SetPressure(hour, newValue);

        public double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            int intVal;

            // The codes follow a fixed order that differs from AvailableResults; RelativeHumidity
            // is 5 and Wetbulb is 6. For example, Temperature maps to 3.
            switch (result)
            {
                case SystemsResultType.FlowRate:
                    intVal = 1;
                    break;
                case SystemsResultType.Pressure:
                    intVal = 2;
                    break;
                case SystemsResultType.Temperature:
                    intVal = 3;
                    break;
                case SystemsResultType.HumidityRatio:
                    intVal = 4;
                    break;
                case SystemsResultType.RelativeHumidity:
                    intVal = 5;
                    break;
                case SystemsResultType.Wetbulb:
                    intVal = 6;
                    break;
                case SystemsResultType.Enthalpy:
                    intVal = 7;
                    break;
                case SystemsResultType.Pollutant:
                    intVal = 8;
                    break;
                // Any result type outside the eight listed here throws before the COM layer is
                // called.
                default:
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a Duct");
            }

            return COMHelpers.GetResultsDataFromSystems(COMDuct, intVal, period, combiner);
        }

        /// <summary>
        /// Initialises a new instance of the <c>Duct</c> wrapper class to wrap the specified COM Object
        /// </summary>
        /// <param name="duct">The COM object that is to be wrapped</param>
        /// <exception cref="ArgumentNullException">Thrown if a "null" value is passed in for the COM object</exception>
        public Duct(TPD.Duct duct)
        {
            // A null COM duct fails here, so every member can use COMDuct without a null check.
            COMDuct = duct ?? throw new ArgumentNullException(nameof(duct));
        }
    }
}
