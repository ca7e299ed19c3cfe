/*
 * Reads results for an air-side load component from the TPD systems COM model and manages its link
 * to one plant group. Its result list is the eight air-side quantities plus Load, and
 * GetResultsData maps each to a result column before fetching the series through COMHelpers. The
 * Load property exposes the component's own load profile. Seven kinds of plant group can be
 * linked: heating, cooling, DHW, refrigerant, steam, electrical group 1 and fuel.
 * SetPrimaryCollection sets the chosen group and removes the other six, so GetPrimaryCollection,
 * which probes the kinds in that fixed order, normally finds at most one link.
 */
using System;
using System.Collections.Generic;
using tpdResultsPeriod = TPD.tpdResultsPeriod;
using tpdCombinerType = TPD.tpdCombinerType;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    public class LoadComponent : SystemComponent
    {
        /// <summary>
        /// Nine entries, matching the nine cases in GetResultsData; a new list is returned on each
        /// read.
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
                    SystemsResultType.Pollutant,
                    SystemsResultType.Load
                };
            }
        }

        /// <summary>
        /// Each access wraps the COM Load object in a new ProfileData; nothing is cached between
        /// reads.
        /// </summary>
        public ProfileData Load { get { return new ProfileData(COMComponent.Load); } }

        public LoadComponent(TPD.LoadComponent load) : base(SystemsComponentType.LoadComponent, load) { }

        /// <summary>
        /// Returns the first group found in priority order. If links exist on more than one kind,
        /// the earlier kind wins; for example, with both a heating and a fuel group set, the
        /// heating group is returned.
        /// </summary>
        public override PlantGroup GetPrimaryCollection()
        {
            PlantGroup collection = null;
            collection = GetHeatingGroup();
            if (collection != null) return collection;
            collection = GetCoolingGroup();
            if (collection != null) return collection;
            collection = GetDHWGroup();
            if (collection != null) return collection;
            collection = GetRefrigerantGroup();
            if (collection != null) return collection;
            collection = GetSteamGroup();
            if (collection != null) return collection;
            collection = GetElectricalGroup1();
            if (collection != null) return collection;
            collection = GetFuelGroup();
            if (collection != null) return collection;

            // Reached only when none of the seven kinds is linked, giving the same result as a
            // junction.
            return null;
        }

        /// <summary>
        /// The eight shared air-side results take their columns from the common air-side mapping;
        /// Load follows them in column 9, as a fan's load does.
        /// </summary>
        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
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
                case SystemsResultType.Load:
                    id = 9;
                    break;
                // Any result outside the nine listed in AvailableResults is rejected here.
                default:
                    throw new ArgumentException($"{result.ToFullString()} is not listed as a result for a {Type.ToFullString()}");
            }
            return COMHelpers.GetResultsDataFromSystems(this.COMComponent, id, period, combiner);
        }

        /// <summary>
        /// Tries each kind with an as cast in the same order GetPrimaryCollection uses. Each
        /// matching branch sets its own kind and clears all six others, so the previous link is
        /// dropped even when it was of a different kind.
        /// </summary>
        public override void SetPrimaryCollection(PlantGroup collection)
        {
            HeatingGroup heatingGroup = collection as HeatingGroup;
            if (heatingGroup != null)
            {
                SetHeatingGroup(heatingGroup);

                RemoveCoolingGroup();
                RemoveDHWGroup();
                RemoveRefrigerantGroup();
                RemoveSteamGroup();
                RemoveElectricalGroup1();
                RemoveFuelGroup();
                return;
            }

            CoolingGroup coolingGroup = collection as CoolingGroup;
            if (coolingGroup != null)
            {
                RemoveHeatingGroup();
                SetCoolingGroup(coolingGroup);

                RemoveDHWGroup();
                RemoveRefrigerantGroup();
                RemoveSteamGroup();
                RemoveElectricalGroup1();
                RemoveFuelGroup();
                return;
            }

            DHWGroup dhwGroup = collection as DHWGroup;
            if (dhwGroup != null)
            {
                RemoveHeatingGroup();
                RemoveCoolingGroup();
                SetDHWGroup(dhwGroup);

                RemoveRefrigerantGroup();
                RemoveSteamGroup();
                RemoveElectricalGroup1();
                RemoveFuelGroup();
                return;
            }

            RefrigerantGroup refrigerantGroup = collection as RefrigerantGroup;
            if (refrigerantGroup != null)
            {
                RemoveHeatingGroup();
                RemoveCoolingGroup();
                RemoveDHWGroup();
                SetRefrigerantGroup(refrigerantGroup);

                RemoveSteamGroup();
                RemoveElectricalGroup1();
                RemoveFuelGroup();
                return;
            }

            SteamGroup steamGroup = collection as SteamGroup;
            if (steamGroup != null)
            {
                RemoveHeatingGroup();
                RemoveCoolingGroup();
                RemoveDHWGroup();
                RemoveRefrigerantGroup();
                SetSteamGroup(steamGroup);

                RemoveElectricalGroup1();
                RemoveFuelGroup();
                return;
            }

            ElectricalGroup electricalGroup = collection as ElectricalGroup;
            if (electricalGroup != null)
            {
                RemoveHeatingGroup();
                RemoveCoolingGroup();
                RemoveDHWGroup();
                RemoveRefrigerantGroup();
                RemoveSteamGroup();
                SetElectricalGroup1(electricalGroup);

                RemoveFuelGroup();
                return;
            }

            FuelGroup fuelGroup = collection as FuelGroup;
            if (fuelGroup != null)
            {
                RemoveHeatingGroup();
                RemoveCoolingGroup();
                RemoveDHWGroup();
                RemoveRefrigerantGroup();
                RemoveSteamGroup();
                RemoveElectricalGroup1();
                SetFuelGroup(fuelGroup);
                return;
            }

            // A null argument fails every as cast above and lands here. It clears all seven links,
            // after which GetPrimaryCollection returns null.
            if (collection == null)
            {
                RemoveHeatingGroup();
                RemoveCoolingGroup();
                RemoveDHWGroup();
                RemoveRefrigerantGroup();
                RemoveSteamGroup();
                RemoveElectricalGroup1();
                RemoveFuelGroup();
                return;
            }

            // Only a non-null PlantGroup that is none of the seven kinds reaches this line. No
            // link has been changed at this point.
            throw new ArgumentException($"Cannot set a {collection.Type.ToFullString()} as the primary collection of a {Type.ToFullString()}.");
        }
    }
}
