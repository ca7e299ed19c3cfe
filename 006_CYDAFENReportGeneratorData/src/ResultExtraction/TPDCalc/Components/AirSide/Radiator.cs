/*
 * Wraps a TPD radiator as a zone component so that its duty, efficiency and results can be read.
 * GetResultsData maps each supported result kind to a TPD result code and reads the series through
 * COMHelpers. The radiator's primary plant collection is its heating collection, for both getting
 * and setting.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using System;
using System.Collections.Generic;
using System.Linq;
using TPD;
using PlantGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantGroup;
using static CYDAFEN.ReportGenerator.Data.Enums.SystemsComponentType;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    /// <summary>
    /// A class for representing a radiator from TPD.
    /// </summary>
    public class Radiator : ZoneComponent
    {
        #region Constructor
        /// <summary>
        /// Creates a new radiator from the specified source.
        /// </summary>
        public Radiator(TPD.Radiator rad) :
            base(SystemsComponentType.Radiator, rad) { }
        #endregion

        #region Properties
        /// <summary>
        /// The results available from a radiator.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>()
        {
            
            SystemsResultType.SensibleHeatingLoad,
            SystemsResultType.Consumption
        };

        

        /// <summary>
        /// The duty of the radiator
        /// </summary>
        public SizedVariable Duty => new SizedVariable(COMComponent.Duty);

        /// <summary>
        /// The efficiency of the radiator.
        /// </summary>
        public ProfileData Efficiency => new ProfileData(COMComponent.Efficiency);


        #endregion

        #region Methods 
        /// <summary>
        /// Reads the heating collection, so callers asking for the primary collection get the same
        /// group that SetPrimaryCollection writes.
        /// </summary>
        public override PlantGroup GetPrimaryCollection() => GetCollectionForHeating();

        /// <summary>
        /// Returns the requested performance information on the radiator
        /// </summary>
        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            // trNone stays only if no case assigns a code, and the default case throws before that
            // can be used.
            tpdResultType rType = tpdResultType.trNone;
            switch (result)
            {
                
                // Sensible heating load is read as the zone heating supplied from the heater.
                case SystemsResultType.SensibleHeatingLoad:
                {
                    rType = tpdResultType.trZoneHeatingSupplyFromHeater;
                    break;
                }

                case SystemsResultType.Consumption:
                {
                    rType = tpdResultType.trHeatingConsumption;
                    break;
                }

                // Any result kind outside the two mapped here is rejected rather than read with
                // trNone.
                default:
                    throw new ArgumentException($"{result.ToFullString()} is not listed as a result for a {Type.ToFullString()}");
            }

            // The integer passed on is one above the selected enum member's value, so both
            // supported result kinds are read with this shifted index.
            rType++;
            return COMHelpers.GetResultsDataFromSystems(COMComponent, (int)rType, period, combiner);            
        }

        /// <summary>
        /// Stores the group as the heating collection, matching GetPrimaryCollection.
        /// </summary>
        public override void SetPrimaryCollection(PlantGroup collection) => SetCollectionForHeating(collection);

        #endregion
    }
}
