/*
 * Wraps a TPD COM water-to-water heat pump so that report code can read its settings and its
 * result series. Profile and sized values come back as new ProfileData or SizedVariable wrappers
 * on each read. The plain numeric and flag properties read and write straight through to the COM
 * object. GetResultsData turns a result type into a column index and hands it, with the period and
 * combiner, to COMHelpers.GetResultsDataFromSystems.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using System;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public class WaterToWaterHeatPump : PlantComponent
    {
        /// <summary>
        /// A new list is built on each access, and it holds exactly the result types that
        /// GetResultsData accepts, so callers can check it before asking for data.
        /// </summary>
        public override List<SystemsResultType> AvailableResults =>
            new List<SystemsResultType>()
            {
                SystemsResultType.FlowRate,
                SystemsResultType.Pressure,
                SystemsResultType.Temperature,
                SystemsResultType.HeatingDemand,
                SystemsResultType.CoolingDemand,
                SystemsResultType.TotalConsumption,
                SystemsResultType.CompressorLoad,
                SystemsResultType.AncillaryLoad,
            };

        /// <summary>
        /// Each read builds a new ProfileData around the current COM value.
        /// </summary>
        public ProfileData HeatingSetpoint => new ProfileData(COMComponent.HeatingSetpoint);

        public ProfileData CoolingSetpoint => new ProfileData(COMComponent.CoolingSetpoint);

        public ProfileData HeatingEfficiency => new ProfileData(COMComponent.HeatingEfficiency);

        public ProfileData CoolingEfficiency => new ProfileData(COMComponent.CoolingEfficiency);

        public SizedVariable HeatingDuty => new SizedVariable(COMComponent.HeatingDuty);

        public SizedVariable CoolingDuty => new SizedVariable(COMComponent.CoolingDuty);

        /// <summary>
        /// The setter writes straight to the COM component, so a change here changes the underlying
        /// model.
        /// </summary>
        public double DesignPressureDrop1 { get => COMComponent.DesignPressureDrop1; set => COMComponent.DesignPressureDrop1 = value; }

        public double DesignPressureDrop2 { get => COMComponent.DesignPressureDrop2; set => COMComponent.DesignPressureDrop2 = value; }

        public double Capacity1 { get => COMComponent.Capacity1; set => COMComponent.Capacity1 = value; }

        public double Capacity2 { get => COMComponent.Capacity2; set => COMComponent.Capacity2 = value; }

        public double DesignDeltaT1 { get => COMComponent.DesignDeltaT1; set => COMComponent.DesignDeltaT1 = value; }

        public double DesignDeltaT2 { get => COMComponent.DesignDeltaT2; set => COMComponent.DesignDeltaT2 = value; }

        public ProfileData MotorEfficiency => new ProfileData(COMComponent.MotorEfficiency);

        public ProfileData AncillaryLoad => new ProfileData(COMComponent.AncillaryLoad);

        public bool LossesInSizing { get => COMComponent.LossesInSizing; set => COMComponent.LossesInSizing = value; }

        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            int col;
            // Flow rate, pressure and temperature use the shared plant column indices. The heat
            // pump's own results use fixed columns 4 to 8.
            switch (result)
            {
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                    col = GetPlantBaseColumnIndex(result);
                    break;
                case SystemsResultType.HeatingDemand: col = 4; break;
                case SystemsResultType.CoolingDemand: col = 5; break;
                case SystemsResultType.TotalConsumption: col = 6; break;
                case SystemsResultType.CompressorLoad: col = 7; break;
                case SystemsResultType.AncillaryLoad: col = 8; break;
                // Any result type outside AvailableResults throws here, naming both the result and
                // the component type.
                default: throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());
            }

            // For example, CompressorLoad reads column 7 for the requested period and combiner.
            return COMHelpers.GetResultsDataFromSystems(COMComponent, col, period, combiner);
        }

        /// <summary>
        /// The base class receives the fixed WaterToWaterHeatPump type tag along with the COM
        /// object.
        /// </summary>
        public WaterToWaterHeatPump(TPD.WaterToWaterHeatPump comComponent) : base(SystemsComponentType.WaterToWaterHeatPump, comComponent)
        {

        }
    }
}
