/*
 * Wraps a TPD chiller COM object as a plant component for report result extraction. Design values
 * and flags are read from and written to the COM object on every access, with booleans converted
 * through the VT_BOOL helpers. The component Type follows the direct absorption flag: it is set in
 * the constructor from the COM object's current value and set again each time the flag is written.
 * GetResultsData turns each entry of AvailableResults into a results column index and hands it to
 * the shared systems results helper.
 */
using TPD;
namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    using CYDAFEN.ReportGenerator.Data.Enums;
    using CYDAFEN.ReportGenerator.Data.HelperMethods;
    using System;
    using System.Collections.Generic;
 
    /// <summary>
    /// Plant chiller component
    /// </summary>
    public class Chiller : PlantComponent
    {
        /// <summary>
        /// Available Results to extract from TPD.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType> {
            SystemsResultType.FlowRate,
            SystemsResultType.Pressure,
            SystemsResultType.Temperature,
            SystemsResultType.CoolingDemand,
            SystemsResultType.TotalConsumption,
            SystemsResultType.PrimaryConsumption,
            SystemsResultType.CompressorLoad,
            SystemsResultType.FanLoad
        };

        /// <summary>
        /// User Temperature Drop
        /// </summary>
        public double DesignDeltaT {
            get => COMComponent.DesignDeltaT;
            set => COMComponent.DesignDeltaT = value;
        }

        /// <summary>
        /// User Capacity
        /// </summary>
        public double Capacity {
            get => COMComponent.Capacity;
            set => COMComponent.Capacity = value;
        }

        /// <summary>
        /// User Design Pressure Drop
        /// </summary>
        public double DesignPressureDrop {
            get => COMComponent.DesignPressureDrop;
            set => COMComponent.DesignPressureDrop = value;
        }

        /// <summary>
        /// direct abs chiller
        /// </summary>
        public bool IsDirectAbsChiller {
            // The getter works only when the wrapped COM component is a TPD.Chiller; any other
            // component makes both the getter and the setter throw.
            get => COMComponent is TPD.Chiller chiller 
                ? HelperMethods.COMHelpers.ConvertVT_BOOLToBool(chiller.IsDirectAbsChiller)
                : throw new Exception("Unepected Component");
            set {
                if (COMComponent is TPD.Chiller chiller)
                {
                    // The COM flag is written before Type is changed, so if the conversion or the
                    // COM call throws, Type keeps its old value.
                    chiller.IsDirectAbsChiller = HelperMethods.COMHelpers.ConvertBoolToVT_BOOL(value);
                    // Keeps Type matching the flag, so later error messages and type checks see
                    // the absorption variant when the flag is true.
                    SetTypeForChiller(value);
                }
                else
                {
                    throw new Exception("Unepected Component");
                }
            }
        }


        /// <summary>
        /// Losses in sizing
        /// </summary>
        public bool LossesInSizing {
            get => COMComponent is TPD.Chiller chiller 
                ? HelperMethods.COMHelpers.ConvertVT_BOOLToBool(chiller.LossesInSizing) 
                : throw new Exception("Unepected Component");
            set {
                if (COMComponent is TPD.Chiller chiller)
                {
                    // Only the COM flag changes here; unlike IsDirectAbsChiller, this setter
                    // leaves Type alone.
                    chiller.LossesInSizing = HelperMethods.COMHelpers.ConvertBoolToVT_BOOL(value);
                }
                else
                {
                    throw new Exception("Unepected Component");
                }
            }
        }

        /// <summary>
        /// Profile Setpoint
        /// </summary>
        public ProfileData Setpoint => new ProfileData(COMComponent.Setpoint);
   
        /// <summary>
        /// Profile Efficiency
        /// </summary>
        public ProfileData Efficiency => new ProfileData(COMComponent.Efficiency);

        /// <summary>
        /// Profile Condenser Fan Load
        /// </summary>
        public ProfileData CondenserFanLoad => new ProfileData(COMComponent.CondenserFanLoad);

        /// <summary>
        /// Sized Variable Duty
        /// </summary>
        public SizedVariable Duty => new SizedVariable(COMComponent.Duty);

        /// <summary>
        /// GetResults
        /// </summary>
        /// <param name="result"></param>
        /// <param name="period"></param>
        /// <param name="combiner"></param>
        /// <returns></returns>
        /// <exception cref="ArgumentException"></exception>
        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            // Set by every non-throwing branch of the switch below, so it is always assigned
            // before use.
            int columnIndex;

            switch (result)
            {
                // Flow rate, pressure and temperature share the base plant column lookup rather
                // than a chiller-specific index.
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                    columnIndex = GetPlantBaseColumnIndex(result);
                    break;
                case SystemsResultType.CoolingDemand:
                    columnIndex = 4;
                    break;
                case SystemsResultType.TotalConsumption:
                    columnIndex = 5;
                    break;
                // PrimaryConsumption and CompressorLoad both map to column 6, so asking for either
                // returns the same data.
                case SystemsResultType.PrimaryConsumption:
                case SystemsResultType.CompressorLoad:
                    columnIndex = 6;
                    break;
                case SystemsResultType.FanLoad:
                    columnIndex = 7;
                    break;
                // Any result outside the eight listed cases throws, and the message uses the
                // current Type, so a chiller flagged as direct absorption is named as that
                // variant.
                default:
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());
            }

            // The column index is combined with the caller's period and combiner to pick which
            // values are pulled from the COM component.
            return HelperMethods.COMHelpers.GetResultsDataFromSystems(COMComponent, columnIndex, period, combiner);
        }
        /// <summary>
        /// Creates Chiller Component from TPD.Chiller object 
        /// </summary>
        /// <param name="chiller"></param>
        public Chiller(TPD.Chiller chiller) : base(SystemsComponentType.AirSourceChiller, chiller)
        {
            // The base call sets Type to AirSourceChiller first, and this line then reads the flag
            // through the property and switches to the absorption type if the flag is true.
            SetTypeForChiller(IsDirectAbsChiller);
        }

        /// <summary>
        /// Both outcomes are air source types: true gives AirSourceDirectAbsorptionChiller and
        /// false gives AirSourceChiller.
        /// </summary>
        private void SetTypeForChiller(bool isAbsChiller)
        {
            if (isAbsChiller)
            {
                Type = SystemsComponentType.AirSourceDirectAbsorptionChiller;
            }
            else
            {
                Type = SystemsComponentType.AirSourceChiller;
            }
        }
    }
}
