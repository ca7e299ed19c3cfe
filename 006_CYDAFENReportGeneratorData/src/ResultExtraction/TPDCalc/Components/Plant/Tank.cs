/*
 * Wraps a TPD tank so its design settings read and write straight through to the underlying COM
 * object, and maps each supported result type to a results column. The properties hold no state of
 * their own; every get or set goes to the wrapped component. GetResultsData picks a column and
 * passes it, with the period and combiner, to COMHelpers.GetResultsDataFromSystems.
 */
using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using TPD;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public class Tank : PlantComponent
    {
        /// <summary>
        /// Bit mask tested by UsesDefinedHeatLossRate; the value 2 selects the second-lowest bit of
        /// Flags.
        /// </summary>
        private const long FlagUseDefinedHeatLossRate = 2L;

        /// <summary>
        /// These are the five result types GetResultsData handles. A new list is built on every
        /// access, so changing it does not affect the tank.
        /// </summary>
        public override List<SystemsResultType> AvailableResults =>
            new List<SystemsResultType>() { SystemsResultType.FlowRate, SystemsResultType.Pressure, SystemsResultType.Temperature, SystemsResultType.TankTemp, SystemsResultType.StorageLoss };
        public double InsConductivity { get { return COMComponent.InsConductivity; } set { COMComponent.InsConductivity = value; } }
        public double InsThickness { get { return COMComponent.InsThickness; } set { COMComponent.InsThickness = value; } }
        public double Volume { get { return COMComponent.Volume; } set { COMComponent.Volume = value; } }
        public double DesignPressureDrop1 { get { return COMComponent.DesignPressureDrop1; } set { COMComponent.DesignPressureDrop1 = value; } }
        public double DesignPressureDrop2 { get { return COMComponent.DesignPressureDrop2; } set { COMComponent.DesignPressureDrop2 = value; } }
        public double DesignPressureDrop3 { get { return COMComponent.DesignPressureDrop3; } set { COMComponent.DesignPressureDrop3 = value; } }
        public double Capacity1 { get { return COMComponent.Capacity1; } set { COMComponent.Capacity1 = value; } }
        public double Capacity2 { get { return COMComponent.Capacity2; } set { COMComponent.Capacity2 = value; } }
        public double Capacity3 { get { return COMComponent.Capacity3; } set { COMComponent.Capacity3 = value; } }
        public double HeatExEff1 { get { return COMComponent.HeatExEff1; } set { COMComponent.HeatExEff1 = value; } }
        public double HeatExEff2 { get { return COMComponent.HeatExEff2; } set { COMComponent.HeatExEff2 = value; } }
        public double Height { get { return COMComponent.Height; } set { COMComponent.Height = value; } }
        /// <summary>
        /// On read, the COM value is cast to tpdSetpointMethod; the setter passes the enum through
        /// unchanged.
        /// </summary>
        public tpdSetpointMethod SetpointMethod { get { return (tpdSetpointMethod)COMComponent.SetpointMethod; } set { COMComponent.SetpointMethod = value; } }
        /// <summary>
        /// Each read builds a new ProfileData from the COM ambient temperature, so repeated reads
        /// give separate objects.
        /// </summary>
        public ProfileData AmbientTemp => new ProfileData(COMComponent.AmbTemp);
        public ProfileData Setpoint => new ProfileData(COMComponent.Setpoint);
        public long Flags { get { return COMComponent.Flags; } set { COMComponent.Flags = value; } }
        public double DefinedHeatLossRate { get { return COMComponent.DefinedHeatLossRate; } set { COMComponent.DefinedHeatLossRate = value; } }

        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            int plantColumn;

            switch (result)
            {
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                    // These three results take their columns from the base class's shared mapping.
                    plantColumn = GetPlantBaseColumnIndex(result);
                    break;

                case SystemsResultType.TankTemp:
                    // Tank-specific columns are fixed: tank temperature is column 4 and storage
                    // loss is column 5.
                    plantColumn = 4;
                    break;

                case SystemsResultType.StorageLoss:
                    plantColumn = 5;
                    break;

                default:
                    // Any result not handled above ends here, so this switch must stay in step
                    // with AvailableResults.
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());
            }

            return COMHelpers.GetResultsDataFromSystems(COMComponent, plantColumn, period, combiner);
        }

        public Tank(TPD.Tank comComponent) : base(SystemsComponentType.Tank, comComponent) { }

        public bool UsesDefinedHeatLossRate()
        {
            // Only bit 2 is tested, whatever the other bits hold: Flags 6 gives 6 & 2 = 2, so
            // true; Flags 5 gives 0, so false.
            return (Flags & FlagUseDefinedHeatLossRate) != 0;
        }
    }
}
