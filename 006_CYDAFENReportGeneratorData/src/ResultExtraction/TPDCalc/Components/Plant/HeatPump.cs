/*
 * Wraps a heat pump plant component from the TPD COM library so that report code can read and
 * write its settings and pull its simulation results. Scalar settings read and write straight
 * through to the wrapped COM object, and profile and sized values are wrapped in helper types. To
 * fetch results, GetResultsData turns a requested result into a column index and hands it, with
 * the period and combiner, to COMHelpers.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using System;
using System.Collections.Generic;
using TPD;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public class HeatPump : PlantComponent
    {
        /// <summary>
        /// Builds a new list on each read. It holds the same eight results that GetResultsData's
        /// switch accepts, so any change here needs a matching case there.
        /// </summary>
        public override List<SystemsResultType> AvailableResults 
        { 
            get
            {

                return new List<SystemsResultType>()
                {
                    SystemsResultType.FlowRate,
                    SystemsResultType.Temperature,
                    SystemsResultType.Pressure,
                    SystemsResultType.HeatingDemand,
                    SystemsResultType.CoolingDemand,
                    SystemsResultType.TotalConsumption,
                    SystemsResultType.CompressorLoad,
                    SystemsResultType.AncillaryLoad
                };
            }
        }

        /// <summary>
        /// Casts the COM object's Type value to the tpdHeatPumpType enum, and writes the enum back
        /// unchanged.
        /// </summary>
        public tpdHeatPumpType HeatPumpType { get => (tpdHeatPumpType)COMComponent.Type; set => COMComponent.Type = value; }

        /// <summary>
        /// Each read builds a new wrapper around the COM value, so changes made through one wrapper
        /// instance are not cached here.
        /// </summary>
        public SizedVariable CoolingCapacity => new SizedVariable(COMComponent.CoolingCapacity);
        public ProfileData CoolingPower => new ProfileData(COMComponent.CoolingPower);
        public ProfileData HeatingCapacity => new ProfileData(COMComponent.HeatingCapacity);
        public ProfileData HeatingPower => new ProfileData(COMComponent.HeatingPower);
        /// <summary>
        /// These scalar properties pass values to and from the COM object with no checks or unit
        /// conversion.
        /// </summary>
        public double HeatCoolDutyRatio { get => COMComponent.HeatCoolDutyRatio; set => COMComponent.HeatCoolDutyRatio = value; }
        public double HeatCapPowRatio { get => COMComponent.HeatCapPowRatio; set => COMComponent.HeatCapPowRatio = value; }
        public double CoolCapPowRatio { get => COMComponent.CoolCapPowRatio; set => COMComponent.CoolCapPowRatio = value; }
        public double DesignDeltaT { get => COMComponent.DesignDeltaT; set => COMComponent.DesignDeltaT = value; }
        public double Capacity { get => COMComponent.Capacity; set => COMComponent.Capacity = value; }
        public double DesignPressureDrop { get => COMComponent.DesignPressureDrop; set => COMComponent.DesignPressureDrop = value; }
        public double StandbyPower { get => COMComponent.StandbyPower; set => COMComponent.StandbyPower = value; }
        public double ADFHeatMode { get => COMComponent.ADFHeatMode; set => COMComponent.ADFHeatMode = value; }
        public double ADFCoolMode { get => COMComponent.ADFCoolMode; set => COMComponent.ADFCoolMode = value; }
        public double PowHeatPort { get => COMComponent.PowHeatPort; set => COMComponent.PowHeatPort = value; }
        public double PowCoolPort { get => COMComponent.PowCoolPort; set => COMComponent.PowCoolPort = value; }
        public ProfileData MotorEfficiency => new ProfileData(COMComponent.MotorEfficiency);
        public double HeatSizeFraction { get => COMComponent.HeatSizeFraction; set => COMComponent.HeatSizeFraction = value; }
        public ProfileData AncillaryLoad => new ProfileData(COMComponent.AncillaryLoad);
        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            int indexBase;
            // For flow rate, pressure and temperature, the column index comes from the shared
            // plant lookup. The other results use fixed columns from 4 to 8 that are specific to
            // this component. For example, CoolingDemand selects column 5.
            switch (result)
            {
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                    indexBase = GetPlantBaseColumnIndex(result);
                    break;
                case SystemsResultType.HeatingDemand:
                    indexBase = 4;
                    break;
                case SystemsResultType.CoolingDemand:
                    indexBase = 5;
                    break;
                case SystemsResultType.TotalConsumption:
                    indexBase = 6;
                    break;
                case SystemsResultType.CompressorLoad:
                    indexBase = 7;
                    break;
                case SystemsResultType.AncillaryLoad:
                    indexBase = 8;
                    break;
                default:
                    // Any result not listed in AvailableResults lands here and raises an error
                    // naming both the result and this component's type.
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());
            }

            // The column index, period and combiner are all passed through to the helper as they
            // are.
            double[] results = COMHelpers.GetResultsDataFromSystems(COMComponent, indexBase, period, combiner);

            return results;
        }

        /// <summary>
        /// Always registers the component as WaterSourceHeatPump, whatever HeatPumpType is set to.
        /// </summary>
        public HeatPump(TPD.HeatPump comComponent) : base(SystemsComponentType.WaterSourceHeatPump, comComponent) { }
    }
}
