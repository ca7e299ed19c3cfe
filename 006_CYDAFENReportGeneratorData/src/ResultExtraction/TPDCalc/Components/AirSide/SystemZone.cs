using System;
using System.Collections.Generic;
using TPD;
using DHWGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.DHWGroup;
using ElectricalGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.ElectricalGroup;
using PlantGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantGroup;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    /// <summary>
    /// An object to get information about a zone
    /// </summary>
    public class SystemZone : SystemComponent
    {
        /// <summary>
        /// A list of the available results inside this zone
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>()
        {
            //airside
            SystemsResultType.FlowRate,
            SystemsResultType.Pressure,
            SystemsResultType.Temperature,
            SystemsResultType.HumidityRatio,
            SystemsResultType.RelativeHumidity,
            SystemsResultType.Wetbulb,
            SystemsResultType.Enthalpy,
            SystemsResultType.Pollutant,
            SystemsResultType.ZoneTemperature,
            SystemsResultType.EquipmentGain,
            SystemsResultType.LightingGain,
        };

        /// <summary>
        /// Sets or gets whether the zone is a displacement vent zone
        /// </summary>
        /// <returns></returns>
        public bool DisplacementVent
        {
            get
            {
                // Reads the current flags word on each access. It reflects changes made through
                // the COM object directly.
                return GetFlag((tpdSystemZoneFlags)COMComponent.Flags, tpdSystemZoneFlags.tpdSystemZoneFlagDisplacementVent);
            }
            set
            {
                // Read-modify-write of the shared flags word. Setting this leaves the interzone
                // and vent flow bits untouched.
                SetFlag((tpdSystemZoneFlags)COMComponent.Flags, tpdSystemZoneFlags.tpdSystemZoneFlagDisplacementVent, value);
            }
        }

        /// <summary>
        /// Sets or gets whether the zone models interzone flow
        /// </summary>
        /// <returns></returns>
        public bool ModelInterzoneFlow
        {
            get
            {
                return GetFlag((tpdSystemZoneFlags)COMComponent.Flags, tpdSystemZoneFlags.tpdSystemZoneFlagModelInterzoneFlow);
            }
            set
            {
                SetFlag((tpdSystemZoneFlags)COMComponent.Flags, tpdSystemZoneFlags.tpdSystemZoneFlagModelInterzoneFlow, value);
            }
        }

        /// <summary>
        /// Sets or gets whether the zone is a TBD vent zone
        /// </summary>
        /// <returns></returns>
        public bool ModelTBDVentFlow
        {
            get
            {
                return GetFlag((tpdSystemZoneFlags)COMComponent.Flags, tpdSystemZoneFlags.tpdSystemZoneFlagModelVentFlow);
            }
            set
            {
                SetFlag((tpdSystemZoneFlags)COMComponent.Flags, tpdSystemZoneFlags.tpdSystemZoneFlagModelVentFlow, value);
            }
        }

        /// <summary>
        /// Gets the temperature setpoint profile
        /// </summary>
        /// <returns></returns>
        public ProfileData TemperatureSetpoint => new ProfileData(COMComponent.TemperatureSetpoint);

        /// <summary>
        /// Gets the relative humidity setpoint profile
        /// </summary>
        /// <returns></returns>
        public ProfileData RHSetpoint => new ProfileData(COMComponent.RHSetpoint);

        /// <summary>
        /// Gets the pollutant setpoint profile
        /// </summary>
        /// <returns></returns>
        public ProfileData PollutantSetpoint => new ProfileData(COMComponent.PollutantSetpoint);

        /// <summary>
        /// Gets the zone's timestep resolved flow rate array
        /// </summary>
        /// <returns></returns>
        public SizedFlowVariable FlowRate => new SizedFlowVariable(COMComponent.FlowRate);

        /// <summary>
        /// Gets the zone's timestep resolved fresh air array
        /// </summary>
        /// <returns></returns>
        public SizedFlowVariable FreshAir => new SizedFlowVariable(COMComponent.FreshAir);

        /// <summary>
        /// Gets the number of air-side components in a zone
        /// </summary>
        /// <returns></returns>
        public int GetZoneComponentCount()
        {
            return COMComponent.GetZoneComponentCount();
        }
        /// <summary>
        /// Gets one of the air side components in a zone
        /// </summary>
        /// <returns></returns>
        public ZoneComponent GetZoneComponent(object index)
        {
            TPD.ZoneComponent component = COMComponent.GetZoneComponent(index);
            // An empty or out-of-range slot gives null, so callers iterating up to
            // GetZoneComponentCount must still check each result.
            if (component == null) return null;
            // Wraps the result as its concrete zone component type. A missing component yields
            // null rather than a wrapper around null.
            return ZoneComponent.FindZoneComponentType(COMComponent.GetZoneComponent(index));
        }

        /// <summary>
        /// Adds a radiator to the zone
        /// </summary>
        /// <returns></returns>
        public Radiator AddRadiator()
        {
            // Each call adds a new radiator to the zone, so calling twice adds two. The returned
            // wrapper refers to the newly added unit.
            return new Radiator(COMComponent.AddRadiator());
        }

        /// <summary>
        /// Adds a fan coil unit to the zone
        /// </summary>
        /// <returns></returns>
        public FanCoilUnit AddFanCoilUnit()
        {
            // Each call adds another fan coil unit to the zone.
            return new FanCoilUnit(COMComponent.AddFanCoilUnit());
        }

        /// <summary>
        /// Adds a DX coil to the zone
        /// </summary>
        /// <returns></returns>
        public DXCoilUnit AddDXCoilUnit()
        {
            // Each call adds another DX coil unit to the zone.
            return new DXCoilUnit(COMComponent.AddDXCoilUnit());
        }

        /// <summary>
        /// Adds a chilled beam to the zone
        /// </summary>
        /// <returns></returns>
        public ChilledBeam AddChilledBeam()
        {
            // Each call adds another chilled beam to the zone.
            return new ChilledBeam(COMComponent.AddChilledBeam());
        }

        /// <summary>
        /// Gets the collection currently collected in the primary collection of this system component
        /// </summary>
        /// <returns></returns>
        public override PlantGroup GetPrimaryCollection()
        {
            // For a zone, the DHW group serves as the primary collection.
            return BaseGetGroupMethod(() =>
            {
                return GetDHWGroup();
            });
        }
        /// <summary>
        /// Gets the collection currently collected in the equipment collection of this zone
        /// </summary>
        /// <returns></returns>
        public PlantGroup GetEquipmentCollection()
        {
            return BaseGetGroupMethod(() =>
            {
                // Electrical group 1 holds the equipment collection.
                return GetElectricalGroup1();
            });
        }
        /// <summary>
        /// Gets the collection currently collected in the lighting collection of this zone
        /// </summary>
        /// <returns></returns>
        public PlantGroup GetLightingCollection()
        {
            return BaseGetGroupMethod(() =>
            {
                // Electrical group 2 holds the lighting collection.
                return GetElectricalGroup2();
            });
        }
        /// <summary>
        /// Sets the primary collection of this system component to the specified collection
        /// </summary>
        /// <param name="collection"></param>
        /// <returns></returns>
        /// <exception cref="ArgumentException"></exception>
        public override void SetPrimaryCollection(PlantGroup collection)
        {
            // The pattern test is false for null, so a null collection falls through to the else
            // branch and removes the DHW group.
            if (collection is DHWGroup group) SetDHWGroup(group);
            else
            {
                // Only a DHW group can be the primary collection of a zone. Any other non-null
                // group type is rejected.
                if (collection is null) RemoveDHWGroup();
                else throw new ArgumentException("Cannot set a " + collection.Type.ToFullString() + " as the primary collection of a " + Type.ToFullString() + ".");
            }
        }
        /// <summary>
        /// Sets the equipment collection of this zone to the specified collection
        /// </summary>
        /// <param name="group"></param>
        public void SetEquipmentCollection(ElectricalGroup group)
        {
            // Passing null unlinks the equipment group instead of assigning an empty one.
            if (group is null) RemoveElectricalGroup1();
            else SetElectricalGroup1(group);
        }
        /// <summary>
        /// Sets the lighting collection of this zone to the specified collection
        /// </summary>
        /// <param name="group"></param>
        public void SetLightingCollection(ElectricalGroup group)
        {
            // Passing null unlinks the lighting group. The equipment and lighting groups are set
            // independently.
            if (group is null) RemoveElectricalGroup2();
            else SetElectricalGroup2(group);
        }

        /// <summary>
        /// Gets the results data for this specific object. Must have called CalculateResultsData on parent object first.
        /// </summary>
        /// <param name="result"></param>
        /// <param name="period"></param>
        /// <param name="combiner"></param>
        /// <returns></returns>
        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            int dataType;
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
                    // The eight air-side results share the column mapping used by other air-side
                    // components. Only the zone-specific results below need their own indices.
                    dataType = GetAirSideBaseColumnIndex(result);
                    break;
                case SystemsResultType.ZoneTemperature:
                    // Zone temperature, equipment gain and lighting gain use fixed column indices
                    // of their own. These cases must stay in step with AvailableResults so every
                    // listed result can be fetched.
                    dataType = 9;
                    break;
                case SystemsResultType.EquipmentGain:
                    dataType = 0xa;
                    break;
                case SystemsResultType.LightingGain:
                    dataType = 0xb;
                    break;
                default:
                    // A result outside the cases above throws here. Adding an entry to
                    // AvailableResults without a matching case makes it listed but unfetchable.
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());
            }
            return COMHelpers.GetResultsDataFromSystems(COMComponent, dataType, period, combiner);
        }

        private void SetFlag(tpdSystemZoneFlags flags, tpdSystemZoneFlags flag, bool isSet)
        {
            // Flags is passed by value, so this changes only a local copy. The copy is written
            // back below.
            if (isSet)
                flags |= flag;
            else flags &= ~flag;
            // The whole flags word is written back. Bits other than the one changed keep the
            // values read from COMComponent.Flags. For example, with Flags 0b0101, clearing 0b0100
            // writes 0b0001.
            COMComponent.Flags = (int)flags;
        }

        private bool GetFlag(tpdSystemZoneFlags flags, tpdSystemZoneFlags flag)
        {
            // HasFlag is true only when every bit in flag is set in flags.
            return flags.HasFlag(flag);
        }

        /// <summary>
        /// Tags the component as a zone for the base class. Type-based messages such as the
        /// ArgumentException text rely on this tag.
        /// </summary>
        public SystemZone(TPD.SystemZone zone) : base(SystemsComponentType.Zone, zone)
        {
        }

        /// <summary>
        /// Checks to see if this object is considered the same as another object
        /// </summary>
        /// <param name="obj"></param>
        /// <returns></returns>
        public override bool Equals(object obj)
        {
            if (obj is SystemZone q)
            {
                // Two zone wrappers are equal when their GUIDs match, even if they are separate
                // wrapper instances around the same COM zone.
                return q.GUID.Equals(GUID);
            }
            // Any object that is not a SystemZone falls back to the base comparison.
            return base.Equals(obj);
        }
        /// <summary>
        /// Gets the object's hashcode
        /// </summary>
        /// <returns></returns>
        public override int GetHashCode()
        {
            // Hashes on GUID to stay consistent with Equals, so equal zones land in the same
            // bucket in dictionaries and sets.
            return GUID.GetHashCode();
        }
    }
}
