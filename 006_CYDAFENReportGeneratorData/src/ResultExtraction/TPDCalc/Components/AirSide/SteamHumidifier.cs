/*
 * Wraps a TPD steam humidifier object as a report-side system component. It exposes the
 * humidifier's profile and sized inputs and lists the results it can report. For each result type
 * it picks a column index, and COMHelpers uses that index to pull the results array. Its primary
 * collection is handled as an electrical plant group, both when read and when set. Setting
 * WaterTempSource rejects the two sizing values before writing through to the TPD object.
 */
using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using TPD;
using PlantGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantGroup;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    public class SteamHumidifier : SystemComponent
    {
        #region Public Properties

        /// <summary>
        /// A new list is built on every read, so changing the returned list does not affect later
        /// reads.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>()
        {
            SystemsResultType.FlowRate,
            SystemsResultType.Pressure,
            SystemsResultType.Temperature,
            SystemsResultType.HumidityRatio,
            SystemsResultType.RelativeHumidity,
            SystemsResultType.Wetbulb,
            SystemsResultType.Enthalpy,
            SystemsResultType.Pollutant,
            SystemsResultType.WaterUse,
            SystemsResultType.Load
        };

        /// <summary>
        /// Each read builds a new ProfileData around the TPD object's current value.
        /// </summary>
        public ProfileData WaterSupplyTemp => new ProfileData(COMComponent.WaterSupplyTemp);

        public ProfileData Setpoint => new ProfileData(COMComponent.Setpoint);

        public SizedVariable Duty => new SizedVariable(COMComponent.Duty);

        public tpdSizedVariable WaterTempSource
        {
            get => (tpdSizedVariable)COMComponent.WaterTempSource;
            set
            {
                // Size and SizeDone both throw ArgumentException before any write, so the TPD
                // value stays unchanged. Any other value is passed straight through.
                if (value == tpdSizedVariable.tpdSizedVariableSize)
                {
                    throw new ArgumentException("Size is not a valid option for the WaterTempSource");
                }

                if (value == tpdSizedVariable.tpdSizedVariableSizeDone)
                {
                    throw new ArgumentException("SizeDone is not a valid option for the WaterTempSource");
                }

                COMComponent.WaterTempSource = value;
            }
        }

        #endregion

        #region Public Methods

        public override PlantGroup GetPrimaryCollection()
        {
            // The primary collection is the first electrical group, fetched through the shared
            // base helper.
            return BaseGetGroupMethod(() => GetElectricalGroup1());
        }

        /// <summary>
        /// Returns an array of data representing the requested result.
        /// 
        /// Returned data will respect any unit conversions set.
        /// </summary>
        /// <param name="result">Result type to return</param>
        /// <param name="period">Period to pull results from</param>
        /// <param name="combiner">Combiner used when pulling results</param>
        /// <returns>Array of data</returns>
        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            int resultIndex;
            // Every entry in AvailableResults has a case here. A type outside that list reaches
            // default and throws, with the message naming both the result and this component's
            // type.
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
                    // The eight air-state results share the common air-side column layout. Load
                    // and WaterUse use fixed columns 9 and 10, which belong to this component
                    // only.
                    resultIndex = GetAirSideBaseColumnIndex(result);
                    break;
                case SystemsResultType.Load:
                    resultIndex = 9;
                    break;
                case SystemsResultType.WaterUse:
                    resultIndex = 10;
                    break;
                default:
                    throw new ArgumentException($"{result.ToFullString()} is not listed as a result for a {Type.ToFullString()}");
            }

            // The chosen column is read, with period and combiner passed on unchanged.
            return COMHelpers.GetResultsDataFromSystems(COMComponent, resultIndex, period, combiner);
        }

        /// <summary>
        /// This matches GetPrimaryCollection: both treat the electrical group as the primary
        /// collection.
        /// </summary>
        public override void SetPrimaryCollection(PlantGroup collection)
        {
            SetCollectionForElectricalComponent(collection);
        }

        #endregion

        #region Constructors

        /// <summary>
        /// Tags the base with the SteamHumidifier type, which Type reports in error messages.
        /// </summary>
        public SteamHumidifier(TPD.SteamHumidifier humidifier) 
            : base(SystemsComponentType.SteamHumidifier, humidifier)
        {
        }

        #endregion
    }
}
