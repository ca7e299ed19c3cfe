/*
 * Wraps a plant-simulation cooling coil object so reports can read its settings and simulation
 * results. Each result type the coil offers is turned into a column index, and that column is read
 * from the systems results for a given period and combiner. The coil's primary collection is a
 * cooling group: reading it goes through the shared group lookup, and setting it either attaches a
 * group or detaches the current one.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using System;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    public class CoolingCoil : SystemComponent, IComponent
    {
        /// <summary>
        /// A new list is built on each read. It must match the cases GetResultsData accepts, so
        /// both need updating together when a result is added.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType> {
            SystemsResultType.FlowRate,
            SystemsResultType.Pressure,
            SystemsResultType.Temperature,
            SystemsResultType.HumidityRatio,
            SystemsResultType.RelativeHumidity,
            SystemsResultType.Wetbulb,
            SystemsResultType.Enthalpy,
            SystemsResultType.Pollutant,
            SystemsResultType.SensibleCoolingLoad,
            SystemsResultType.LatentCoolingLoad,
            SystemsResultType.Condensation
        };
        /// <summary>
        /// Each access wraps the coil's current value in a new object, so nothing is cached here.
        /// </summary>
        public ProfileData Setpoint => new ProfileData(COMComponent.Setpoint);
        public ProfileData BypassFactor => new ProfileData(COMComponent.BypassFactor);
        public SizedVariable Duty => new SizedVariable(COMComponent.Duty);
        public ProfileData MinimumOffcoil => new ProfileData(COMComponent.MinimumOffcoil);

        public override PlantGroup GetPrimaryCollection() => BaseGetGroupMethod(() => GetCoolingGroup());

        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            int resultIndex;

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
                    // The eight shared air-side results use the common column mapping. Only the
                    // coil-specific loads below need their own indices.
                    resultIndex = GetAirSideBaseColumnIndex(result);
                    break;
                case SystemsResultType.SensibleCoolingLoad:
                    // 9, 10 and 15 are fixed column positions, passed to the same reader as the
                    // shared columns.
                    resultIndex = 9;
                    break;
                case SystemsResultType.LatentCoolingLoad:
                    resultIndex = 10;
                    break;
                case SystemsResultType.Condensation:
                    resultIndex = 15;
                    break;
                default:
                    // Reached for any result type not in AvailableResults.
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());
            }

            return COMHelpers.GetResultsDataFromSystems(COMComponent, resultIndex, period, combiner);
        }

        public override void SetPrimaryCollection(PlantGroup collection)
        {
            switch (collection)
            {
                // A null group detaches the coil instead of throwing.
                case null:
                    RemoveCoolingGroup();
                    break;
                case CoolingGroup group:
                    SetCoolingGroup(group);
                    break;
                default:
                    // Any PlantGroup other than a CoolingGroup is rejected.
                    throw new ArgumentException("Cannot set a " + collection.Type.ToFullString() + " as the primary collection of a " + Type.ToFullString() + ".");
            }
        }

        /// <summary>
        /// The type tag given here is the Type shown in the error messages above.
        /// </summary>
        public CoolingCoil(TPD.CoolingCoil coil) : base(SystemsComponentType.CoolingCoil, coil) { }
    }
}
