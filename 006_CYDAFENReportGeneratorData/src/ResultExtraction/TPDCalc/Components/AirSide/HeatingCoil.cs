/*
 * Wraps a TPD heating coil COM object so report code can read its settings and extract its
 * simulation results. Each settings property builds a fresh ProfileData or SizedVariable wrapper
 * around the matching COM value on every access. GetResultsData checks the requested result type,
 * turns it into a column index and hands that index, with the period and combiner, to
 * COMHelpers.GetResultsDataFromSystems. The coil's primary plant group is read and set through the
 * inherited heating-collection methods.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

using CYDAFEN.ReportGenerator.Data.Enums;
using TAS3D;
using TBD;
using TPD;
using PlantGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantGroup;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    public class HeatingCoil : SystemComponent, IComponent
    {
        /// <summary>
        /// A new list of the ten accepted result types is built on each get, so a caller that
        /// changes the returned list does not affect the coil; it must match the set checked in
        /// GetResultsData.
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
                    SystemsResultType.Wetbulb,
                    SystemsResultType.RelativeHumidity,
                    SystemsResultType.Enthalpy,
                    SystemsResultType.Pollutant,
                    SystemsResultType.SensibleHeatingLoad,
                    SystemsResultType.Consumption
                };
            }
        }

        /// <summary>
        /// Nothing is cached: each read wraps the COM coil's current Setpoint in a new ProfileData,
        /// as Efficiency and MaximumOffcoil do below.
        /// </summary>
        public ProfileData Setpoint
        {
            get
            {
                return new ProfileData(this.COMComponent.Setpoint);
            }
        }

        public ProfileData Efficiency
        {
            get
            {
                return new ProfileData(this.COMComponent.Efficiency);
            }
        }

        /// <summary>
        /// Duty is wrapped as a SizedVariable rather than a ProfileData.
        /// </summary>
        public SizedVariable Duty
        {
            get
            {
                return new SizedVariable(this.COMComponent.Duty);
            }
        }

        public ProfileData MaximumOffcoil
        {
            get
            {
                return new ProfileData(this.COMComponent.MaximumOffcoil);
            }
        }

        /// <summary>
        /// Maps the result type to a column index and returns whatever series COMHelpers reads at
        /// that index for the given period and combiner. For example, Temperature takes its index
        /// from GetAirSideBaseColumnIndex, SensibleHeatingLoad uses 9 and Consumption uses 10.
        /// </summary>
        public override double[] GetResultsData(SystemsResultType result, 
            tpdResultsPeriod period, tpdCombinerType combiner)
        {
            int index;

            // Any type outside the accepted set fails here with an ArgumentException naming both
            // the result and this component's type, before any COM data is read.
            if (
                result != SystemsResultType.FlowRate && result != SystemsResultType.Pressure &&
                result != SystemsResultType.Temperature && result != SystemsResultType.HumidityRatio &&
                result != SystemsResultType.Wetbulb && result != SystemsResultType.RelativeHumidity &&
                result != SystemsResultType.Enthalpy && result != SystemsResultType.Pollutant &&
                result != SystemsResultType.SensibleHeatingLoad && result != SystemsResultType.Consumption)
            {
                throw new ArgumentException(result.ToFullString() +
                    " is not listed as a result for a " + Type.ToFullString());
            }

            else
            {
                // These eight air-state quantities take their column from the shared air-side
                // lookup rather than from coil-specific numbers.
                if(
                result == SystemsResultType.FlowRate || result == SystemsResultType.Pressure ||
                result == SystemsResultType.Temperature || result == SystemsResultType.HumidityRatio ||
                result == SystemsResultType.Wetbulb || result == SystemsResultType.RelativeHumidity ||
                result == SystemsResultType.Enthalpy || result == SystemsResultType.Pollutant
                )
                {
                    // Index of result within results
                    index = this.GetAirSideBaseColumnIndex(result);
                }
                else
                {
                    // Only SensibleHeatingLoad and Consumption can reach this point, so the else
                    // branch always means Consumption.
                    if(result == SystemsResultType.SensibleHeatingLoad)
                    {
                        // Index of result within results
                        index = 9;
                    }
                    else
                    {
                        // Index of result within results
                        index = 10;
                    }
                }
            }
            return COMHelpers.GetResultsDataFromSystems(COMComponent, index, period, combiner);
        }

        /// <summary>
        /// A heating coil's primary plant group is its heating collection, and SetPrimaryCollection
        /// writes to that same association.
        /// </summary>
        public override PlantGroup GetPrimaryCollection()
        {
            return GetCollectionForHeating();
        }

        public override void SetPrimaryCollection(PlantGroup collection)
        {
            SetCollectionForHeating(collection);
        }

        /// <summary>
        /// Passes the HeatingCoil component type to the base along with the COM coil.
        /// </summary>
        public HeatingCoil(TPD.HeatingCoil coil) :
            base(SystemsComponentType.HeatingCoil, coil)
        { }

    }
}
