/*
 * Wraps a COM absorption chiller so reports can read its settings and results. Most properties
 * pass straight through to the COM component, and each profile or sized value is wrapped in a new
 * object on every read. The component's Type follows its water-source flag: the constructor reads
 * the flag and sets the Type, and setting IsWaterSource writes the COM flag and then sets the Type
 * again. GetResultsData turns each supported result into a results column index and reads that
 * column through COMHelpers.
 */
using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public class AbsorptionChiller : PlantComponent
    {
        #region Properties
        /// <summary>
        /// A new list is built on every read, so a caller can change it without affecting other
        /// callers. It lists the same six results that GetResultsData handles; any other result
        /// throws there.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>()
        {
            SystemsResultType.FlowRate,
            SystemsResultType.Pressure,
            SystemsResultType.Temperature,
            SystemsResultType.CoolingDemand,
            SystemsResultType.TotalConsumption,
            SystemsResultType.AncillaryLoad,
        };

        #region COM Properties
        public ProfileData Setpoint => new ProfileData(COMComponent.Setpoint);

        public ProfileData Efficiency => new ProfileData(COMComponent.Efficiency);

        public SizedVariable Duty => new SizedVariable(COMComponent.Duty);

        /// <summary>
        /// The three pressure drops and the three capacities are written to the COM component with
        /// no range check.
        /// </summary>
        public double DesignPressureDrop1
        {
            get => COMComponent.DesignPressureDrop1;
            set => COMComponent.DesignPressureDrop1 = value;
        }

        public double DesignPressureDrop2
        {
            get => COMComponent.DesignPressureDrop2;
            set => COMComponent.DesignPressureDrop2 = value;
        }

        public double DesignPressureDrop3
        {
            get => COMComponent.DesignPressureDrop3;
            set => COMComponent.DesignPressureDrop3 = value;
        }

        public double Capacity1
        {
            get => COMComponent.Capacity1;
            set => COMComponent.Capacity1 = value;
        }

        public double Capacity2
        {
            get => COMComponent.Capacity2;
            set => COMComponent.Capacity2 = value;
        }

        public double Capacity3
        {
            get => COMComponent.Capacity3;
            set => COMComponent.Capacity3 = value;
        }
        public bool IsWaterSource
        {
            get 
            {
                // Only the TPD.AbsorptionChiller type exposes this flag, so the getter and the
                // setter throw if the wrapped component is of any other type.
                var chiller = COMComponent as TPD.AbsorptionChiller;
                if (chiller == null)
                    throw new Exception("Unepected Component");
                return chiller.IsWaterSource.ConvertVT_BOOLToBool();
            }
            set
            {
                var chiller = COMComponent as TPD.AbsorptionChiller;
                if (chiller == null)
                    throw new Exception("Unepected Component");
                chiller.IsWaterSource = value.ConvertBoolToVT_BOOL();
                // This runs after the COM flag is written, so Type and the flag stay in step. Type
                // also appears in GetResultsData's error message.
                SetTypeForChiller(value);
            }
        }

        public ProfileData AncillaryLoad => new ProfileData(COMComponent.AncillaryLoad);

        public ProfileData MinOutTempSource => new ProfileData(COMComponent.MinOutTempSource);
        public bool LossesInSizing
        {
            get
            {
                var chiller = COMComponent as TPD.AbsorptionChiller;
                if (chiller == null)
                    throw new Exception("Unepected Component");
                // The COM value is converted to a .NET bool on read and converted back on write.
                return chiller.LossesInSizing.ConvertVT_BOOLToBool();
            }
            set
            {
                var chiller = COMComponent as TPD.AbsorptionChiller;
                if (chiller == null)
                    throw new Exception("Unepected Component");
                chiller.LossesInSizing = value.ConvertBoolToVT_BOOL();
            }
        }
        #endregion

        #endregion
        #region Private Methods
        //Sets the chiller type to water source if nessesary. 
        private void SetTypeForChiller(bool isWaterSource)
        {
            if (isWaterSource)
                this.Type = SystemsComponentType.WaterSourceAbsorptionChiller;
            else
                this.Type = SystemsComponentType.AbsorptionChiller;
        }
        #endregion

        #region Public Methods
        /// <summary>
        /// The result is turned into a column index, and the data is read from that column for the
        /// given period and combiner. For example, TotalConsumption reads column 5.
        /// </summary>
        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            int index;
            switch (result)
            {
                //Some results are at the same Index between different components of the same type so this is an easier way to get them
                case SystemsResultType.FlowRate:
                // Flow rate, pressure and temperature share their column indices with other plant
                // components, so they come from the base class lookup and are not fixed here.
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                    index = GetPlantBaseColumnIndex(result);
                    break;
                case SystemsResultType.CoolingDemand:
                    index = 4;
                    break;
                case SystemsResultType.TotalConsumption:
                    index = 5;
                    break;
                case SystemsResultType.AncillaryLoad:
                    index = 6;
                    break;
                default:
                    // Any result not in AvailableResults ends up here.
                    throw new ArgumentException($"{result.ToFullString()} is not listed as a result for a {this.Type.ToFullString()}");
            }
            return COMHelpers.GetResultsDataFromSystems(COMComponent, index, period, combiner);
        }
        #endregion
        #region Constructors
        /// <summary>
        /// The base class first gets the plain absorption chiller type. The constructor then reads
        /// the COM flag and switches the Type to the water-source type if the flag is set.
        /// </summary>
        public AbsorptionChiller(TPD.AbsorptionChiller comComponent) : base(SystemsComponentType.AbsorptionChiller, comComponent)
        {
            SetTypeForChiller(IsWaterSource);
        }
        #endregion
    }
}
