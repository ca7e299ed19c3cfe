using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using System;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    /// <summary>
    /// Every property reads and writes straight through to the underlying simulator object, so
    /// values are never cached here and each read reflects the model's current state.
    /// </summary>
    public class DXCoilUnit : ZoneComponent
    {
        /// <summary>
        /// Gets the <see cref="SystemsResultType"/> that this <see cref="ZoneComponent"/> can contribute to.
        /// </summary>
        public override List<SystemsResultType> AvailableResults
        {
            get
            {
                // A new list is built on every read, so callers may change the returned list
                // without affecting this component.
                return new List<SystemsResultType> { SystemsResultType.SensibleCoolingLoad, SystemsResultType.LatentCoolingLoad, SystemsResultType.SensibleHeatingLoad, SystemsResultType.Condensation, SystemsResultType.ElectricalLoad };
            }
        }

        /// <summary>
        /// Gets or sets the Heat Gain Factor (DEFT) for this Zone Component.
        /// </summary>
        public double HeatGainFactor
        {
            get
            {
                return COMComponent.HeatGainFactor;
            }
            set
            {
                COMComponent.HeatGainFactor = value;
            }
        }

        /// <summary>
        /// Gets or sets the pressure drop through the DX coil unit.
        /// </summary>
        public double Pressure
        {
            get
            {
                return COMComponent.Pressure;
            }
            set
            {
                COMComponent.Pressure = value;
            }
        }

        /// <summary>
        /// Gets or sets the design flow rate type for the DX coil unit.
        /// </summary>
        public TPD.tpdFlowRateType DesignFlowType
        {
            get
            {
                return COMComponent.DesignFlowType;
            }
            set
            {
                COMComponent.DesignFlowType = value;
            }
        }

        /// <summary>
        /// Gets or sets the minimum flow type for the DX coil unit.
        /// </summary>
        public TPD.tpdFlowRateType MinimumFlowType
        {
            get
            {
                return COMComponent.MinimumFlowType;
            }
            set
            {
                COMComponent.MinimumFlowType = value;
            }
        }

        /// <summary>
        /// Gets or sets the position of the DX coil unit in the zone.
        /// </summary>
        public TPD.tpdZoneComponentPosition ZonePosition
        {
            get
            {
                return COMComponent.ZonePosition;
            }
            set
            {
                COMComponent.ZonePosition = value;
            }
        }

        /// <summary>
        /// Gets or sets the control method for the DX coil unit.
        /// </summary>
        public TPD.tpdFancoilControlMethod ControlMethod
        {
            get
            {
                return COMComponent.ControlMethod;
            }
            set
            {
                COMComponent.ControlMethod = value;
            }
        }

        /// <summary>
        /// Gets the heating duty for the DX coil unit.
        /// </summary>
        public SizedVariable HeatingDuty
        {
            get
            {
                // A new wrapper is made on each read, so two reads give different objects for the
                // same simulator value.
                return new SizedVariable(COMComponent.HeatingDuty);
            }
        }

        /// <summary>
        /// Gets the cooling duty for the DX coil unit.
        /// </summary>
        public SizedVariable CoolingDuty
        {
            get
            {
                return new SizedVariable(COMComponent.CoolingDuty);
            }
        }

        /// <summary>
        /// Gets the bypass factor profile data for the DX coil unit.
        /// </summary>
        public ProfileData BypassFactor
        {
            get
            {
                // As with the sized values, each read builds a new profile wrapper around the
                // simulator's current profile.
                return new ProfileData(COMComponent.BypassFactor);
            }
        }

        /// <summary>
        /// Gets the heating efficiency profile data for the DX coil unit.
        /// </summary>
        public ProfileData HeatingEfficiency
        {
            get
            {
                return new ProfileData(COMComponent.HeatingEfficiency);
            }
        }

        /// <summary>
        /// Gets the overall efficiency profile data for the DX coil unit.
        /// </summary>
        public ProfileData OverallEfficiency
        {
            get
            {
                return new ProfileData(COMComponent.OverallEfficiency);
            }
        }

        /// <summary>
        /// Gets the design flow rate for the DX coil unit.
        /// </summary>
        public SizedFlowVariable DesignFlowRate
        {
            get
            {
                return new SizedFlowVariable(COMComponent.DesignFlowRate);
            }
        }

        /// <summary>
        /// Gets the minimum flow rate for the DX coil unit.
        /// </summary>
        public SizedFlowVariable MinimumFlowRate
        {
            get
            {
                return new SizedFlowVariable(COMComponent.MinimumFlowRate);
            }
        }

        /// <summary>
        /// Gets the part load profile for the DX coil unit.
        /// </summary>
        public ProfileData PartLoad
        {
            get
            {
                return new ProfileData(COMComponent.PartLoad);
            }
        }

        /// <summary>
        /// Gets the <see cref="RefrigerantGroup"/> associated with this <see cref="ZoneComponent"/>.
        /// </summary>
        /// <returns></returns>
        public override PlantGroup GetPrimaryCollection()
        {
            // The primary collection of this unit is always its refrigerant group; the electrical
            // link is reached separately through GetElectricalCollection.
            return BaseGetGroupMethod(() => GetRefrigerantGroup());
        }

        /// <summary>
        /// Gets the <see cref="ElectricalGroup"/> associated with this <see cref="ZoneComponent"/>.
        /// </summary>
        /// <returns></returns>
        public PlantGroup GetElectricalCollection()
        {
            return BaseGetGroupMethod(() => GetElectricalGroup1());
        }

        /// <summary>
        /// Gets the numeric <see cref="Systems"/>-level result data.
        /// </summary>
        /// <param name="result">The <see cref="SystemsResultType"/> being requested.</param>
        /// <param name="period">The <see cref="TPD.tpdResultsPeriod"/> the results should be returned at.</param>
        /// <param name="combiner">The <see cref="TPD.tpdCombinerType"/> for how the results should be aggregated over time.</param>
        /// <returns></returns>
        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            // The simulator's result indices sit one above the base codes chosen in the switch, so
            // every code is shifted by this offset before the lookup; for example,
            // SensibleCoolingLoad's base code 2 is requested as index 3.
            int offset = 1;

            int systemResultTypeToCheck;

            // Only the result types listed in AvailableResults map to a code here; any other type
            // throws instead of returning an empty array, so a type added there also needs a case
            // here.
            switch (result)
            {
                case SystemsResultType.SensibleHeatingLoad:
                    systemResultTypeToCheck = 1;
                    break;
                case SystemsResultType.SensibleCoolingLoad:
                    systemResultTypeToCheck = 2;
                    break;
                case SystemsResultType.LatentCoolingLoad:
                    systemResultTypeToCheck = 3;
                    break;
                case SystemsResultType.ElectricalLoad:
                    systemResultTypeToCheck = 4;
                    break;
                // Condensation's base code 8 gives a lookup index of 9 once the offset is added;
                // the codes are not contiguous, so they cannot be worked out from the enum's
                // order.
                case SystemsResultType.Condensation:
                    systemResultTypeToCheck = 8;
                    break;
                default:
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());
            }

            systemResultTypeToCheck += offset;

            // The simulator returns an untyped value, and this cast assumes it is a double array;
            // any other shape throws InvalidCastException here.
            return (double[])COMHelpers.GetResultsDataFromSystems(COMComponent,
                                                                             systemResultTypeToCheck,
                                                                             period,
                                                                             combiner);
        }

        /// <summary>
        /// Sets the <see cref="PlantGroup"/> for this <see cref="ZoneComponent"/>
        /// </summary>
        /// <param name="collection">The <see cref="PlantGroup"/> to set</param>
        public override void SetPrimaryCollection(PlantGroup collection)
        {
            // A null group detaches the refrigerant group rather than throwing, so callers clear
            // the link by passing null.
            switch (collection)
            {
                case RefrigerantGroup cGroup:
                    SetRefrigerantGroup(cGroup);
                    break;
                case null:
                    RemoveRefrigerantGroup();
                    break;
                // Any group type other than RefrigerantGroup is rejected, because only a
                // refrigerant group can be the primary collection of this unit.
                default:
                    throw new ArgumentException("Cannot set a " + collection.Type.ToFullString() + " as the primary collection of a " + Type.ToFullString() + ".");
            }
        }

        /// <summary>
        /// Sets the <see cref="PlantGroup"/> for this <see cref="ZoneComponent"/>
        /// </summary>
        /// <param name="group">The <see cref="PlantGroup"/> to set</param>
        public void SetElectricalCollection(ElectricalGroup group)
        {
            // Passing null removes the current electrical group, mirroring how
            // SetPrimaryCollection treats null.
            if (group == null)
            {
                RemoveElectricalGroup1();
            }
            else
            {
                SetElectricalGroup1(group);
            }
        }

        /// <summary>
        /// The typed simulator unit is passed to the base class as a general zone component, tagged
        /// with the DXCoilUnit component type.
        /// </summary>
        public DXCoilUnit(TPD.DXCoilUnit unit) : base(SystemsComponentType.DXCoilUnit, (TPD.ZoneComponent)unit)
        {
        }
    }
}
