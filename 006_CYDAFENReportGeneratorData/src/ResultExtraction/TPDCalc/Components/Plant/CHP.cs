using CYDAFEN.ReportGenerator.Data.Enums;
using TPD;
using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.HelperMethods;


namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    /// <summary>
    /// Wraps a TPD CHP plant item for reporting; its settings are read and written straight through
    /// to the underlying COM object.
    /// </summary>
    public class CHP : PlantComponent
    {
        /// <summary>
        /// A new list is built on every get, so callers may change the returned list without
        /// affecting the component.
        /// </summary>
        public override List<SystemsResultType> AvailableResults
        {
            get => new List<SystemsResultType>()
            {
                SystemsResultType.FlowRate,
                SystemsResultType.Pressure,
                SystemsResultType.Temperature,
                SystemsResultType.HeatingDemand,
                SystemsResultType.Consumption,
                SystemsResultType.GeneratedElectricity,
            };
        }

        public double DesignDeltaT { get => COMComponent.DesignDeltaT; set { COMComponent.DesignDeltaT = value; } }
        public double Capacity { get => COMComponent.Capacity; set { COMComponent.Capacity = value; } }

        public double DesignPressureDrop { get => COMComponent.DesignPressureDrop; set { COMComponent.DesignPressureDrop = value; } }
        public bool LossesInSizing { get => COMComponent.LossesInSizing; set { COMComponent.LossesInSizing = value; } }

        /// <summary>
        /// Each profile getter creates a new wrapper around the current COM profile on every
        /// access.
        /// </summary>
        public ProfileData Setpoint => new ProfileData(COMComponent.Setpoint);
        public ProfileData Efficiency => new ProfileData(COMComponent.Efficiency);
        public ProfileData HeatPowerRatio => new ProfileData(COMComponent.HeatPowerRatio);
        public SizedVariable Duty => new SizedVariable(COMComponent.Duty);

        /// <summary>
        /// Gets the chosen type of result for this component in the format of a double[]
        /// </summary>
        /// <param name="result">The desired result</param>
        /// <param name="period">If set to 0 then by default it will get the design results. 1 and 2 will get the peak heating, or cooling
        /// results respectively</param>
        /// <param name="combiner">If set to All then all Sources will be combined together. If set to Max then just the design or peak sources
        /// depending on the Period value will be returned</param>
        /// <returns>The chosen results of components in the format of a double[]</returns>
        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            int baseColumnIndex;
            switch (result)
            {
                // The profiled values start at index 0 because they have the same column index of
                // the flow, pressure and temperature of the systems profiles
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                    // Flow, pressure and temperature share their column positions with the other
                    // plant profiles, so the shared helper supplies the index.
                    baseColumnIndex = GetPlantBaseColumnIndex(result);
                    break;
                case SystemsResultType.HeatingDemand:
                    // Heating demand, consumption and generated electricity are CHP-specific
                    // columns at fixed positions 4, 5 and 6.
                    baseColumnIndex = 4;
                    break;
                case SystemsResultType.Consumption:
                    baseColumnIndex = 5;
                    break;
                case SystemsResultType.GeneratedElectricity:
                    baseColumnIndex = 6;
                    break;
                // Any result not handled above is rejected rather than read from an arbitrary
                // column.
                default:
                    {
                        throw new ArgumentException($"{result.ToFullString()} is not listed as a result for a {Type.ToFullString()}");
                    }
            }

            // The chosen column, period and combiner are passed unchanged to the shared systems
            // results reader.
            return COMHelpers.GetResultsDataFromSystems(COMComponent, baseColumnIndex, period, combiner);
        }

        public CHP(TPD.CHP chp) : base(SystemsComponentType.CHP, chp) { }
    }
}
