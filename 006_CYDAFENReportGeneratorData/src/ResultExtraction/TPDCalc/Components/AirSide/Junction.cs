/*
 * Reads air-side results for a junction from the TPD systems COM model. AvailableResults lists the
 * eight flow and psychrometric quantities a junction offers, and GetResultsData turns each one
 * into a result column through the shared air-side mapping before fetching the series with
 * COMHelpers. A junction is never linked to a plant group: GetPrimaryCollection always returns
 * null and SetPrimaryCollection always throws.
 */
using System;
using System.Collections.Generic;
using TPD;
using PlantGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantGroup;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    public class Junction : SystemComponent
    {
        /// <summary>
        /// A new list is built on every read, so a caller that changes it does not affect later
        /// reads. It must stay in step with the cases in GetResultsData.
        /// </summary>
        public override List<SystemsResultType> AvailableResults
        {
            get
            {
                return new List<SystemsResultType>()
                {
                    SystemsResultType.FlowRate,
                    SystemsResultType.Pressure,
                    SystemsResultType.Temperature,
                    SystemsResultType.HumidityRatio,
                    SystemsResultType.RelativeHumidity,
                    SystemsResultType.Wetbulb,
                    SystemsResultType.Enthalpy,
                    SystemsResultType.Pollutant
                };
            }
        }

        public Junction(TPD.Junction junction) : base(SystemsComponentType.Junction, junction) { }

        /// <summary>
        /// A junction has no plant group link, so callers that probe for a primary collection get
        /// null rather than an exception.
        /// </summary>
        public override PlantGroup GetPrimaryCollection()
        {
            return null;
        }

        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            // id is assigned on every path that does not throw, which lets the single fetch call
            // follow the switch.
            int id;
            switch (result)
            {
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                case SystemsResultType.HumidityRatio:
                case SystemsResultType.RelativeHumidity:
                case SystemsResultType.Wetbulb:
                case SystemsResultType.Enthalpy:
                case SystemsResultType.Pollutant:
                    id = GetAirSideBaseColumnIndex(result);
                    break;
                // Any result not among the eight above, such as Load, fails here instead of
                // reading an unrelated column.
                default:
                    throw new ArgumentException($"{result.ToFullString()} is not listed as a result for a {Type.ToFullString()}");
            }
            return COMHelpers.GetResultsDataFromSystems(this.COMComponent, id, period, combiner);
        }

        public override void SetPrimaryCollection(PlantGroup collection)
        {
            // Throws for every argument. With a null collection, evaluating collection.Type throws
            // a NullReferenceException before this ArgumentException is built.
            throw new ArgumentException($"Cannot set a {collection.Type.ToFullString()} as the primary collection of a {Type.ToFullString()}.");
        }
    }
}
