/*
 * Wraps a TPD COM fan coil unit as a zone component, passing its settings straight through to the
 * COM object and building sized duties, flow rates and profiles as new wrapper objects on every
 * read. Plant links fall into three slots: a primary slot holding at most one of a heating,
 * electrical or fuel group, plus separate cooling and electrical slots. Result requests are turned
 * into numeric indices and handed to COMHelpers.
 */
using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using TPD;
using HeatingGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.HeatingGroup;
using FuelGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.FuelGroup;
using CoolingGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.CoolingGroup;
using ElectricalGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.ElectricalGroup;
using PlantGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantGroup;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    public class FanCoilUnit : ZoneComponent
    {
        /// <summary>
        /// A new list is built on every access; these six result types are the only ones
        /// GetResultsData accepts without throwing.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>
        {
            SystemsResultType.SensibleCoolingLoad, 
            SystemsResultType.LatentCoolingLoad,
            SystemsResultType.SensibleHeatingLoad, 
            SystemsResultType.Consumption, 
            SystemsResultType.Condensation,
            SystemsResultType.ElectricalLoad
        };

        /// <summary>
        /// This and the next five properties read and write the COM component directly, so nothing
        /// is cached here and changes take effect on the underlying object at once.
        /// </summary>
        public double HeatGainFactor
        {
            get => COMComponent.HeatGainFactor;
            set => COMComponent.HeatGainFactor = value;
        }
        public double Pressure
        {
            get => COMComponent.Pressure;
            set => COMComponent.Pressure = value;
        }
        public tpdFlowRateType DesignFlowType
        {
            get => COMComponent.DesignFlowType;
            set => COMComponent.DesignFlowType = value;
        }
        public tpdFlowRateType MinimumFlowType
        {
            get => COMComponent.MinimumFlowType;
            set => COMComponent.MinimumFlowType = value;
        }
        public tpdZoneComponentPosition ZonePosition
        {
            get => COMComponent.ZonePosition;
            set => COMComponent.ZonePosition = value;
        }
        public tpdFancoilControlMethod ControlMethod
        {
            get => COMComponent.ControlMethod;
            set => COMComponent.ControlMethod = value;
        }

        /// <summary>
        /// Each read constructs a fresh SizedVariable around the current COM value, as do the
        /// profile and flow wrappers below.
        /// </summary>
        public SizedVariable HeatingDuty => new SizedVariable(COMComponent.HeatingDuty);

        public SizedVariable CoolingDuty => new SizedVariable(COMComponent.CoolingDuty);

        public ProfileData BypassFactor => new ProfileData(COMComponent.BypassFactor);

        public ProfileData HeatingEfficiency => new ProfileData(COMComponent.HeatingEfficiency);

        public ProfileData OverallEfficiency => new ProfileData(COMComponent.OverallEfficiency);

        public SizedFlowVariable DesignFlowRate => new SizedFlowVariable(COMComponent.DesignFlowRate);

        public SizedFlowVariable MinimumFlowRate => new SizedFlowVariable(COMComponent.MinimumFlowRate);

        public ProfileData PartLoad => new ProfileData(COMComponent.PartLoad);

        /// <summary>
        /// Checks heating, then the second electrical group, then fuel, and returns the first one
        /// found, or null when none is linked. SetPrimaryCollection clears the other two whenever
        /// it sets one, so normally at most one of these is present.
        /// </summary>
        public override PlantGroup GetPrimaryCollection()
        {
            PlantGroup result;
            result = GetHeatingGroup();
            if (result != null)
            {
                return result;
            }
            result = GetElectricalGroup2();
            if (result != null)
            {
                return result;
            }
            result = GetFuelGroup();
            if (result != null)
            {
                return result;
            }
            return null;
        }
        /// <summary>
        /// The cooling slot and the first electrical slot are independent of the primary slot.
        /// </summary>
        public PlantGroup GetCoolingCollection()
        {
            return (BaseGetGroupMethod(GetCoolingGroup));
        }
        public PlantGroup GetElectricalCollection()
        {
            return (BaseGetGroupMethod(GetElectricalGroup1));
        }
        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            // Every case that does not throw overwrites this starting value.
            int value = 1;
            switch (result)
            {
                case SystemsResultType.SensibleHeatingLoad:
                    value = 1;
                    break;
                case SystemsResultType.SensibleCoolingLoad:
                    value = 2;
                    break;
                case SystemsResultType.LatentCoolingLoad:
                    value = 3;
                    break;
                case SystemsResultType.ElectricalLoad:
                    value = 4;
                    break;
                case SystemsResultType.Consumption:
                    value = 5;
                    break;
                case SystemsResultType.Condensation:
                    value = 9;
                    break;
                default:
                    // Any result type outside the six listed in AvailableResults ends here.
                    throw new ArgumentException($"{result.ToFullString()} is not listed as a result for a {Type.ToFullString()}");
            }
            // The index passed on is one above the case value: SensibleHeatingLoad gives 1 + 1 =
            // 2, and Condensation gives 9 + 1 = 10.
            value += 1;
            return COMHelpers.GetResultsDataFromSystems(COMComponent, value, period, combiner);
        }
        /// <summary>
        /// Setting one kind of primary group removes the other two, which keeps the one-group rule
        /// GetPrimaryCollection relies on. Passing null clears all three.
        /// </summary>
        public override void SetPrimaryCollection(PlantGroup collection)
        {
            switch (collection)
            {
                case HeatingGroup group:
                    SetHeatingGroup(group);
                    RemoveElectricalGroup2();
                    RemoveFuelGroup();
                    break;
                case ElectricalGroup group:
                    RemoveHeatingGroup();
                    SetElectricalGroup2(group);
                    RemoveFuelGroup();
                    break;
                case FuelGroup group:
                    RemoveHeatingGroup();
                    RemoveElectricalGroup2();
                    SetFuelGroup(group);
                    break;
                case null:
                    RemoveHeatingGroup();
                    RemoveElectricalGroup2();
                    RemoveFuelGroup();
                    break;
                default:
                    // The null case is handled above, so collection is non-null here; any other
                    // group kind, such as a CoolingGroup, is rejected.
                    throw new ArgumentException(
                        $"Cannot set a {collection.Type.ToFullString()} as the primary collection of a {Type.ToFullString()}.");
            }
        }
        /// <summary>
        /// Passing null removes the existing cooling link instead of setting one.
        /// </summary>
        public void SetCoolingCollection(CoolingGroup group)
        {
            if (group == null)
            {
                RemoveCoolingGroup();
            }
            else
            {
                SetCoolingGroup(group);
            }
        }
        /// <summary>
        /// This uses the first electrical group, which is separate from the second one used by the
        /// primary slot, so both can be linked at once.
        /// </summary>
        public void SetElectricalCollection(ElectricalGroup group)
        {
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
        /// The TPD unit is cast to TPD.ZoneComponent and tagged as FancoilUnit for the base class,
        /// which supplies COMComponent and Type.
        /// </summary>
        public FanCoilUnit(global::TPD.FanCoilUnit unit) : base(SystemsComponentType.FancoilUnit, (global::TPD.ZoneComponent)unit) { }
    }
}
