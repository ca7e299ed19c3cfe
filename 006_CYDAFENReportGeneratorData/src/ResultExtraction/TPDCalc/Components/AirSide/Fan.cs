using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using System;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    /// <summary>
    /// Represents a fan within an airside system.
    /// </summary>
    public class Fan : SystemComponent
    {
        // Public Properties
        #region Public 

        /// <summary>
        /// Gets a list of configured results for the fan.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>(
            new SystemsResultType[]
            {
                SystemsResultType.FlowRate,
                SystemsResultType.Pressure,
                SystemsResultType.Temperature,
                SystemsResultType.HumidityRatio,
                SystemsResultType.RelativeHumidity,
                SystemsResultType.Wetbulb,
                SystemsResultType.Enthalpy,
                SystemsResultType.Pollutant,
                SystemsResultType.Load,
            });

        /// <summary>
        /// Gets the overall efficiency data profile of the fan
        /// </summary>
        public ProfileData OverallEfficiency => new ProfileData((COMComponent as dynamic).OverallEfficiency);

        /// <summary>
        /// Gets or sets the heat gain factor of the fan.
        /// </summary>
        public double HeatGainFactor
        {
            // Each get and set here is bound at run time through COMComponent. A member that is
            // missing or has the wrong type fails only when it is accessed, not at build time.
            get => this.COMComponent.HeatGainFactor;

            set => this.COMComponent.HeatGainFactor = value;
        }

        /// <summary>
        /// Gets or sets the pressure of the fan.
        /// </summary>
        public double Pressure
        {
            get => this.COMComponent.Pressure;

            set => this.COMComponent.Pressure = value;
        }

        /// <summary>
        /// Gets the design flow rate of air through the fan.
        /// </summary>
        public SizedFlowVariable DesignFlowRate => new SizedFlowVariable(this.COMComponent.DesignFlowRate);

        /// <summary>
        /// Gets or sets the source of the design flow rate of air through the fan.
        /// </summary>
        public TPD.tpdFlowRateType DesignFlowType
        {
            get => this.COMComponent.DesignFlowType;

            set => this.COMComponent.DesignFlowType = value;
        }

        /// <summary>
        /// Gets the minimum flow rate of air through the fan.
        /// </summary>
        public SizedFlowVariable MinimumFlowRate => new SizedFlowVariable(this.COMComponent.MinimumFlowRate);

        /// <summary>
        /// Gets or sets the minimum flow type for the fan.
        /// </summary>
        public TPD.tpdFlowRateType MinimumFlowType
        {
            // A new SizedFlowVariable is built from the COM object on every read, so repeated
            // reads of MinimumFlowRate or DesignFlowRate never share one instance.
            get => this.COMComponent.MinimumFlowType;

            set => this.COMComponent.MinimumFlowType = value;
        }

        /// <summary>
        /// Gets or sets the minimum flow fraction of the fan.
        /// </summary>
        public double MinimumFlowFraction
        {
            get => this.COMComponent.MinimumFlowFraction;

            // The value is written to the COM object unchanged, so any range check on the fraction
            // is left to the COM side.
            set => this.COMComponent.MinimumFlowFraction = value;
        }

        /// <summary>
        /// Gets or sets the total capacity of the fan
        /// </summary>
        public double Capacity
        {
            get => this.COMComponent.Capacity;

            set => this.COMComponent.Capacity = value;
        }

        /// <summary>
        /// Gets or sets the flow control type of the fan
        /// </summary>
        public TPD.tpdFanControlType ControlType
        {
            get => this.COMComponent.ControlType;

            set => this.COMComponent.ControlType = value;
        }

        /// <summary>
        /// Gets the part load data profile of the fan
        /// </summary>
        public ProfileData PartLoad => new ProfileData((COMComponent as dynamic).PartLoad);

        /// <summary>
        /// Gets the primary collection of the fan.
        /// In a fan's case, this is the electrical group in which it resides.
        /// </summary>
        /// <returns><see cref="ElectricalGroup"/> if the fan is part of electrical group,
        /// null otherwise.</returns>
        public override PlantGroup GetPrimaryCollection()
            => base.BaseGetGroupMethod(GetElectricalGroup1);

        /// <summary>
        /// Sets the primary collection of the fan to the specified one.
        /// In a fan's case, the electrical group in which it resides.
        /// </summary>
        /// <param name="collection">The new collection that this fan will reside in.</param>
        /// <exception cref="ArgumentException">If the collection type is not
        /// supported by this component, an exception is thrown.</exception>
        public override void SetPrimaryCollection(PlantGroup collection)
        {
            // The switch dispatches on the runtime type of collection, so a PlantGroup variable
            // that holds an ElectricalGroup still takes the first branch.
            switch (collection)
            {
                // The type pattern is tested before null, but it never matches null, so the order
                // of these two cases does not change the outcome.
                case ElectricalGroup electricalGroup:
                    SetElectricalGroup1(electricalGroup);
                    break;
                // Passing null detaches the fan from its current electrical group rather than
                // throwing. This pattern only matches a null reference, so it can never catch a
                // non-electrical group.
                case null:
                    RemoveElectricalGroup1();
                    break;
                // Every non-null group that is not an ElectricalGroup is rejected. Because of
                // this, SetPrimaryCollection accepts exactly two inputs: an electrical group or
                // null.
                default:
                    throw new ArgumentException(
                        "Cannot set a " + collection.Type.ToFullString() +
                        " as the primary collection of a " + Type.ToFullString() + ".");
            }
        }

        /// <summary>
        /// Gets the simulation results of the specified type for the fan.
        /// </summary>
        /// <param name="result">The type of result to retrieve.</param>
        /// <param name="period">The period over which results are reported.</param>
        /// <param name="combiner">How results within the period are combined.</param>
        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            int baseResult;

            switch (result)
            {
                // These eight psychrometric and flow results share the common air-side column
                // layout. Adding a result here without adding it to AvailableResults makes it
                // reachable here but absent from the list callers are offered.
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                case SystemsResultType.HumidityRatio:
                case SystemsResultType.RelativeHumidity:
                case SystemsResultType.Wetbulb:
                case SystemsResultType.Enthalpy:
                case SystemsResultType.Pollutant:
                    baseResult = GetAirSideBaseColumnIndex(result);
                    break;
                case SystemsResultType.Load:
                    // Load is the one result that has no air-side base column. It reads a fixed
                    // column index of 9 instead of going through GetAirSideBaseColumnIndex.
                    baseResult = 9;
                    break;
                default:
                    // Any result type that is not in AvailableResults ends up here and throws
                    // ArgumentException instead of returning an empty array.
                    throw new ArgumentException(
                        result.ToFullString()
                        + " is not listed as a result for a " + Type.ToFullString());
            }


            // Every branch above either sets baseResult or throws, so this call only ever runs
            // with a column index that the switch has chosen.
            return COMHelpers.GetResultsDataFromSystems(
                COMComponent, baseResult, period, combiner);
        }
        #endregion

        // Constructors
        #region Constructors

        public Fan(TPD.Fan fan) : base(SystemsComponentType.Fan, fan) { }

        #endregion
    }
}
