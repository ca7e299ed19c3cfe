/*
 * Wraps a COM air source heat pump plant component for report extraction. Its settings are exposed
 * as read/write properties that pass straight through to the COM object, and its outputs are
 * exposed as new wrapper objects built on each read. GetResultsData turns a result type into a
 * one-based index and hands that index to the shared systems results helper. The six types in
 * AvailableResults are exactly the six the switch accepts, so adding a result means updating both.
 */
using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public class AirSourceHeatPump : PlantComponent
    {
        /// <summary>
        /// A new list is built on every access, so callers can change it without affecting the
        /// component; its order matches indices 1 to 6 below.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>
        {
            SystemsResultType.HeatingDemand,
            SystemsResultType.CoolingDemand,
            SystemsResultType.TotalConsumption,
            SystemsResultType.CompressorLoad,
            SystemsResultType.FanLoad,
            SystemsResultType.AncillaryLoad
        };
        /// <summary>
        /// The COM Type value is cast to the heat pump enum on read; the setter writes the enum
        /// back unchanged.
        /// </summary>
        public TPD.tpdHeatPumpType HeatPumpType { get => (TPD.tpdHeatPumpType)COMComponent.Type; set => COMComponent.Type = value; }
        /// <summary>
        /// Each read builds a fresh wrapper over the current COM value, so keep a local copy rather
        /// than reading it repeatedly.
        /// </summary>
        public SizedVariable CoolingCapacity => new SizedVariable(COMComponent.CoolingCapacity);
        public ProfileData CoolingPower => new ProfileData(COMComponent.CoolingPower);
        public ProfileData HeatingCapacity => new ProfileData(COMComponent.HeatingCapacity);
        public ProfileData HeatingPower => new ProfileData(COMComponent.HeatingPower);
        public ProfileData CondenserFanLoad => new ProfileData(COMComponent.CondenserFanLoad);
        /// <summary>
        /// These ratios and settings are written to the COM object with no range check here.
        /// </summary>
        public double HeatCoolDutyRatio { get => COMComponent.HeatCoolDutyRatio; set => COMComponent.HeatCoolDutyRatio = value; }
        public double HeatCapPowRatio { get => COMComponent.HeatCapPowRatio; set => COMComponent.HeatCapPowRatio = value; }
        public double CoolCapPowRatio { get => COMComponent.CoolCapPowRatio; set => COMComponent.CoolCapPowRatio = value; }
        public double MaxDemFanRatio { get => COMComponent.MaxDemFanRatio; set => COMComponent.MaxDemFanRatio = value; }
        public double StandbyPower { get => COMComponent.StandbyPower; set => COMComponent.StandbyPower = value; }
        public double ADFHeatMode { get => COMComponent.ADFHeatMode; set => COMComponent.ADFHeatMode = value; }
        public double ADFCoolMode { get => COMComponent.ADFCoolMode; set => COMComponent.ADFCoolMode = value; }
        public double PowHeatPort { get => COMComponent.PowHeatPort; set => COMComponent.PowHeatPort = value; }
        public double PowCoolPort { get => COMComponent.PowCoolPort; set => COMComponent.PowCoolPort = value; }
        public double WaterPipeLength { get => COMComponent.WaterPipeLength; set => COMComponent.WaterPipeLength = value; }
        public ProfileData AncillaryLoad => new ProfileData(COMComponent.AncillaryLoad);
        public double HeatSizeFraction { get => COMComponent.HeatSizeFraction; set => COMComponent.HeatSizeFraction = value; }
        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            // The result type picks a one-based index, so CompressorLoad gives 4, which is passed
            // on with period and combiner.
            int index;
            switch (result)
            {
                case SystemsResultType.HeatingDemand:
                    index = 1;
                    break;
                case SystemsResultType.CoolingDemand:
                    index = 2;
                    break;
                case SystemsResultType.TotalConsumption:
                    index = 3;
                    break;
                case SystemsResultType.CompressorLoad:
                    index = 4;
                    break;
                case SystemsResultType.FanLoad:
                    index = 5;
                    break;
                case SystemsResultType.AncillaryLoad:
                    index = 6;
                    break;
                default:
                    // Any result type outside the six throws, naming both the result and this
                    // component's type.
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());
            }
            return COMHelpers.GetResultsDataFromSystems(COMComponent, index, period, combiner);
        }
        /// <summary>
        /// The base class receives the AirSourceHeatPump component type along with the COM object.
        /// </summary>
        public AirSourceHeatPump(TPD.AirSourceHeatPump comComponent) : base(SystemsComponentType.AirSourceHeatPump, comComponent) { }
    }
}
