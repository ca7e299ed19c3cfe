/*
 * Wraps a COM plant junction, exposing its mains pressure and reading its flow rate, pressure and
 * temperature results through the shared systems result helper.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using System;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public class PlantJunction : PlantComponent
    {
        /// <summary>
        /// A new list is built on each read, and its three entries are exactly the results
        /// GetResultsData accepts.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>() {
            SystemsResultType.FlowRate,
            SystemsResultType.Pressure,
            SystemsResultType.Temperature
        };

        public double MainsPressure
        {
            get => COMComponent.MainsPressure;
            set => COMComponent.MainsPressure = value;
        }
        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            int index;
            switch (result)
            {
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                    // All three results map to a result column through the common plant base
                    // column lookup, so no junction-specific index is needed.
                    index = GetPlantBaseColumnIndex(result);
                    break;
                default:
                    // Any other result type is rejected here, before the COM object is queried.
                    throw new ArgumentException($"{result.ToFullString()} is not listed as a result for a {Type.ToFullString()}");
            }
            return COMHelpers.GetResultsDataFromSystems(COMComponent, index, period, combiner);
        }
        public PlantJunction(TPD.PlantJunction comComponent) : base(SystemsComponentType.PlantJunction, comComponent)
        {

        }
    }
}
