/*
 * Wraps a TPD water-source chiller COM object as a plant component. Most properties pass straight
 * through to COMComponent, while profile and sized values get a new ProfileData or SizedVariable
 * wrapper on each read. The component's Type follows the COM object's direct-absorption flag: the
 * constructor sets it once the base has stored the COM object, and each write to
 * IsDirectAbsChiller sets it again. GetResultsData turns a result kind into a column index and
 * reads that column through COMHelpers.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using System;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public class WaterSourceChiller : PlantComponent
    {
        /// <summary>
        /// Each read builds a new list, so a caller's changes to it are not seen by later reads.
        /// These are the result kinds GetResultsData handles; any other kind makes it throw.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>
        {
            SystemsResultType.FlowRate,
            SystemsResultType.Pressure,
            SystemsResultType.Temperature,
            SystemsResultType.CoolingDemand,
            SystemsResultType.TotalConsumption,
            SystemsResultType.PrimaryConsumption,
            SystemsResultType.CompressorLoad,
            SystemsResultType.AncillaryLoad
        };


        /// <summary>
        /// A new ProfileData wrapper is built around COMComponent.Setpoint on every read.
        /// Efficiency, MotorEfficiency, ExchangerEfficiency and AncillaryLoad work the same way.
        /// </summary>
        public ProfileData Setpoint => new ProfileData(COMComponent.Setpoint);

        public ProfileData Efficiency => new ProfileData(COMComponent.Efficiency);

        public SizedVariable Duty => new SizedVariable(COMComponent.Duty);

        public double DesignPressureDrop1
        {
            get { return COMComponent.DesignPressureDrop1; }
            set { COMComponent.DesignPressureDrop1 = value; }
        }

        public double DesignPressureDrop2
        {
            get { return COMComponent.DesignPressureDrop2; }
            set { COMComponent.DesignPressureDrop2 = value; }
        }

        public double Capacity1
        {
            get { return COMComponent.Capacity1; }
            set { COMComponent.Capacity1 = value; }
        }

        public double Capacity2
        {
            get { return COMComponent.Capacity2; }
            set { COMComponent.Capacity2 = value; }
        }

        public double DesignDeltaT1
        {
            get { return COMComponent.DesignDeltaT1; }
            set { COMComponent.DesignDeltaT1 = value; }
        }

        public double DesignDeltaT2
        {
            get { return COMComponent.DesignDeltaT2; }
            set { COMComponent.DesignDeltaT2 = value; }
        }

        public ProfileData MotorEfficiency => new ProfileData(COMComponent.MotorEfficiency);

        /// <summary>
        /// The getter casts the raw COM value to the TPD enum, while the setter assigns the enum
        /// directly. ExchangerType and FreeCoolingType follow the same pattern.
        /// </summary>
        public TPD.tpdExchangerCalcMethod ExchCalcType
        {
            get { return (TPD.tpdExchangerCalcMethod)COMComponent.ExchCalcType; }
            set { COMComponent.ExchCalcType = value; }
        }

        public ProfileData ExchangerEfficiency => new ProfileData(COMComponent.ExchangerEfficiency);

        public double HeatTransSurfArea
        {
            get { return COMComponent.HeatTransSurfArea; }
            set { COMComponent.HeatTransSurfArea = value; }
        }

        public double HeatTransCoeff
        {
            get { return COMComponent.HeatTransCoeff; }
            set { COMComponent.HeatTransCoeff = value; }
        }

        public TPD.tpdExchangerType ExchangerType
        {
            get { return (TPD.tpdExchangerType)COMComponent.ExchangerType; }
            set { COMComponent.ExchangerType = value; }
        }

        public ProfileData AncillaryLoad => new ProfileData(COMComponent.AncillaryLoad);

        public bool IsDirectAbsChiller
        {
            get
            {
                // The flag is reached through an as-cast to TPD.WaterSourceChiller. If
                // COMComponent is any other type, the cast yields null and an exception is thrown
                // instead of reading the flag.
                var comp = COMComponent as TPD.WaterSourceChiller;

                if (comp == null)
                    throw new Exception("Unepected Component");

                // The COM object stores the flag as a VT_BOOL, so COMHelpers converts it to and
                // from a .NET bool in both directions.
                return COMHelpers.ConvertVT_BOOLToBool(comp.IsDirectAbsChiller);
            }
            set
            {
                var comp = COMComponent as TPD.WaterSourceChiller;

                if (comp == null)
                    throw new Exception("Unepected Component");

                comp.IsDirectAbsChiller = COMHelpers.ConvertBoolToVT_BOOL(value);

                // Type is updated after the COM flag is written. This keeps the component's
                // reported type in step with the flag, so the error text from GetResultsData names
                // the current kind of chiller.
                SetTypeForChiller(value);
            }
        }

        public TPD.tpdFreeCoolingType FreeCoolingType
        {
            get { return (TPD.tpdFreeCoolingType)COMComponent.FreeCoolingType; }
            set { COMComponent.FreeCoolingType = value; }
        }

        public bool LossesInSizing
        {
            get
            {
                // This uses the same cast-and-throw guard as IsDirectAbsChiller, but changing this
                // flag leaves Type as it is.
                var comp = COMComponent as TPD.WaterSourceChiller;

                if (comp == null)
                    throw new Exception("Unepected Component");

                return COMHelpers.ConvertVT_BOOLToBool(comp.LossesInSizing);
            }
            set
            {
                var comp = COMComponent as TPD.WaterSourceChiller;

                if (comp == null)
                    throw new Exception("Unepected Component");

                comp.LossesInSizing = COMHelpers.ConvertBoolToVT_BOOL(value);
            }
        }


        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            int icol;

            // FlowRate, Pressure and Temperature take their column from the shared base helper.
            // The other kinds use fixed columns: for example, CoolingDemand reads column 4.
            // CompressorLoad and PrimaryConsumption both map to column 6, so they return the same
            // data.
            switch (result)
            {
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                    icol = GetPlantBaseColumnIndex(result);
                    break;
                case SystemsResultType.CoolingDemand:
                    icol = 4;
                    break;
                case SystemsResultType.TotalConsumption:
                    icol = 5;
                    break;
                case SystemsResultType.CompressorLoad:
                case SystemsResultType.PrimaryConsumption:
                    icol = 6;
                    break;
                case SystemsResultType.AncillaryLoad:
                    icol = 7;
                    break;
                default:
                    // The message names both the rejected result and the component's current Type.
                    throw new ArgumentException($"{result.ToFullString()} is not listed as a result for a {this.Type.ToFullString()}");
            }

            return COMHelpers.GetResultsDataFromSystems(COMComponent, icol, period, combiner);
        }

        private void SetTypeForChiller(bool isAbsChiller)
        {
            // true gives WaterSourceDirectAbsorptionChiller and false gives WaterSourceChiller.
            if (isAbsChiller)
                Type = SystemsComponentType.WaterSourceDirectAbsorptionChiller;
            else
                Type = SystemsComponentType.WaterSourceChiller;
        }

        public WaterSourceChiller(TPD.WaterSourceChiller comComponent) : base(SystemsComponentType.WaterSourceChiller, comComponent)
        {
            // The base constructor must run first so that COMComponent is set before the
            // IsDirectAbsChiller getter casts it. That call may then replace the
            // WaterSourceChiller type passed to the base with the absorption type.
            SetTypeForChiller(IsDirectAbsChiller);
        }
    }
}
