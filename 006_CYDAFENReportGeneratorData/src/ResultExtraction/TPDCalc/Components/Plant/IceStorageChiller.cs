/*
 * Wraps a TPD ice storage chiller so its settings and results can be read through this library's
 * own types. Plain numbers and flags are read and written directly on COMComponent, and profile
 * and sized values are wrapped in new ProfileData or SizedVariable objects on each read. The
 * water-source flag drives three things: which SystemsComponentType is stored in Type, which
 * result list AvailableResults returns, and whether FanLoad is accepted. GetResultsData turns a
 * SystemsResultType into a results column index, then hands that index to COMHelpers to fetch the
 * data.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using TPD;
using TAS3D;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public class IceStorageChiller : PlantComponent
    {
        #region Available Results
        /// <summary>
        /// Result list for a chiller that is not water source; it differs from the water-source
        /// list only by including FanLoad.
        /// </summary>
        private List<SystemsResultType> _iceStorageChillerAvailableResults = new List<SystemsResultType>()
        {
            SystemsResultType.FlowRate,
            SystemsResultType.Pressure,
            SystemsResultType.Temperature,
            SystemsResultType.CoolingDemand,
            SystemsResultType.TotalConsumption,
            SystemsResultType.WaterCooling,
            SystemsResultType.IceReserve,
            SystemsResultType.CompressorLoad,
            SystemsResultType.AncillaryLoad,
            SystemsResultType.FanLoad
        };
        /// <summary>
        /// Same entries in the same order as the list above, minus FanLoad; GetResultsData rejects
        /// FanLoad for water-source chillers, so this list and that switch must be kept in step.
        /// </summary>
        private List<SystemsResultType> _waterSouceIceStorageChillerAvailableResults = new List<SystemsResultType>()
        {
            SystemsResultType.FlowRate,
            SystemsResultType.Pressure,
            SystemsResultType.Temperature,
            SystemsResultType.CoolingDemand,
            SystemsResultType.TotalConsumption,
            SystemsResultType.WaterCooling,
            SystemsResultType.IceReserve,
            SystemsResultType.CompressorLoad,
            SystemsResultType.AncillaryLoad
        };

        /// <summary>
        /// IsWaterSource is read on every access, so the list follows the current flag; the list
        /// instance itself is shared, so a caller that edits it changes what later calls on this
        /// object return.
        /// </summary>
        public override List<SystemsResultType> AvailableResults
        {
            get
            {
                if (IsWaterSource)
                {
                    return _waterSouceIceStorageChillerAvailableResults;
                }
                else
                {
                    return _iceStorageChillerAvailableResults;
                }
            }
        }
        #endregion

        #region Constructor
        /// <summary>
        /// The base constructor stores IceStorageChiller as the type, then SetTypeForChiller
        /// replaces it with the water-source type when the flag is set; IsWaterSource reads
        /// COMComponent, so this call must stay after the base constructor has run.
        /// </summary>
        public IceStorageChiller(TPD.IceStorageChiller comComponent)
            : base(SystemsComponentType.IceStorageChiller, comComponent)
        {
            SetTypeForChiller(IsWaterSource);
        }
        #endregion

        #region Setpoint
        public ProfileData Setpoint
        {
            get
            {
                // Each read builds a new ProfileData wrapper around the COM profile rather than
                // caching one.
                return new ProfileData(COMComponent.Setpoint);
            }
        }
        #endregion

        #region Full Load Efficiency
        public ProfileData Efficiency
        {
            get
            {
                return new ProfileData(COMComponent.Efficiency);
            }
        }
        #endregion

        #region Full Load Ice Making Efficiency
        public ProfileData IceMakingEfficiency
        {
            get
            {
                return new ProfileData(COMComponent.IceMakingEfficiency);
            }
        }
        #endregion

        #region Duty
        public SizedVariable Duty
        {
            get
            {
                // A new SizedVariable is built on every read, as with the profile properties.
                return new SizedVariable(COMComponent.Duty);
            }
        }
        #endregion

        #region Design Pressure Drop 1
        /// <summary>
        /// Setters in this class pass values straight to the COM object with no range or sign check
        /// here.
        /// </summary>
        public double DesignPressureDrop1
        {
            get
            {
                return COMComponent.DesignPressureDrop1;
            }
            set
            {
                COMComponent.DesignPressureDrop1 = value;
            }
        }
        #endregion

        #region Design Pressure Drop 2
        public double DesignPressureDrop2
        {
            get
            {
                return COMComponent.DesignPressureDrop2;
            }
            set
            {
                COMComponent.DesignPressureDrop2 = value;
            }
        }
        #endregion

        #region Capacity 1
        public double Capacity1
        {
            get
            {
                return COMComponent.Capacity1;
            }
            set
            {
                COMComponent.Capacity1 = value;
            }
        }
        #endregion

        #region Capacity 2
        public double Capacity2
        {
            get
            {
                return COMComponent.Capacity2;
            }
            set
            {
                COMComponent.Capacity2 = value;
            }
        }
        #endregion

        #region Design Delta T 1
        public double DesignDeltaT1
        {
            get
            {
                return COMComponent.DesignDeltaT1;
            }
            set
            {
                COMComponent.DesignDeltaT1 = value;
            }
        }
        #endregion

        #region Design Delta T 2
        public double DesignDeltaT2
        {
            get
            {
                return COMComponent.DesignDeltaT2;
            }
            set
            {
                COMComponent.DesignDeltaT2 = value;
            }
        }
        #endregion

        #region Ice Capacity
        public SizedVariable IceCapacity
        {
            get
            {
                return new SizedVariable(COMComponent.IceCapacity);
            }
        }
        #endregion

        #region Initial Ice Reserve
        public double InitialIceReserve
        {
            get
            {
                return COMComponent.InitialIceReserve;
            }
            set
            {
                COMComponent.InitialIceReserve = value;
            }
        }
        #endregion

        #region Condenser Fan Load
        public ProfileData CondenserFanLoad
        {
            get
            {
                return new ProfileData(COMComponent.CondenserFanLoad);
            }
        }
        #endregion

        #region Water Source
        /// <summary>
        /// This is the only place that switches Type between the two chiller kinds; both the
        /// constructor and the IsWaterSource setter route through it.
        /// </summary>
        private void SetTypeForChiller(bool isWaterSource)
        {
            if (isWaterSource)
            {
                Type = SystemsComponentType.WaterSourceIceStorageChiller;
            }
            else
            {
                Type = SystemsComponentType.IceStorageChiller;
            }
        }

        public bool IsWaterSource
        {
            get
            {
                // Throws if COMComponent is not a TPD.IceStorageChiller; the COM VT_BOOL value is
                // converted to a .NET bool by COMHelpers.
                TPD.IceStorageChiller chiller = COMComponent as TPD.IceStorageChiller;

                if (chiller == null)
                {
                    throw new Exception("Unepected Component");
                }

                return COMHelpers.ConvertVT_BOOLToBool(chiller.IsWaterSource);
            }
            set
            {
                TPD.IceStorageChiller chiller = COMComponent as TPD.IceStorageChiller;

                if (chiller == null)
                {
                    throw new Exception("Unepected Component");
                }

                // The COM flag is written before Type is updated, so if the COM write throws, Type
                // keeps its old value; after a successful set, AvailableResults and the FanLoad
                // check in GetResultsData follow the new value.
                chiller.IsWaterSource = COMHelpers.ConvertBoolToVT_BOOL(value);

                SetTypeForChiller(value);
            }
        }
        #endregion

        #region Motor Efficiency
        public ProfileData MotorEfficiency
        {
            get
            {
                return new ProfileData(COMComponent.MotorEfficiency);
            }
        }
        #endregion

        #region Ice Melt Chiller Fraction
        public double IceMeltChillerFraction
        {
            get
            {
                return COMComponent.IceMeltChillerFraction;
            }
            set
            {
                COMComponent.IceMeltChillerFraction = value;
            }
        }
        #endregion

        #region Ancillary Load
        public ProfileData AncillaryLoad
        {
            get
            {
                return new ProfileData(COMComponent.AncillaryLoad);
            }
        }
        #endregion

        #region Losses In Sizing
        public bool LossesInSizing
        {
            get
            {
                // Uses the same cast-and-throw pattern and VT_BOOL conversion as IsWaterSource,
                // but has no effect on Type.
                TPD.IceStorageChiller chiller = COMComponent as TPD.IceStorageChiller;

                if (chiller == null)
                {
                    throw new Exception("Unepected Component");
                }

                return COMHelpers.ConvertVT_BOOLToBool(chiller.LossesInSizing);
            }
            set
            {
                TPD.IceStorageChiller chiller = COMComponent as TPD.IceStorageChiller;

                if (chiller == null)
                {
                    throw new Exception("Unepected Component");
                }

                chiller.LossesInSizing = COMHelpers.ConvertBoolToVT_BOOL(value);
            }
        }
        #endregion

        #region Get Ice Schedules
        public PlantSchedule GetIceCoolingSchedule()
        {
            // A null schedule from COM is passed back as null instead of being wrapped, so callers
            // must check for it.
            TPD.PlantSchedule sched = COMComponent.GetIceCoolingSchedule();

            if (sched == null)
            {
                return null;
            }

            return new PlantSchedule(sched);
        }

        public PlantSchedule GetIceMakingSchedule()
        {
            // Uses the same null handling as GetIceCoolingSchedule.
            TPD.PlantSchedule sched = COMComponent.GetIceMakingSchedule();

            if (sched == null)
            {
                return null;
            }

            return new PlantSchedule(sched);
        }
        #endregion

        #region Get Fuel Source
        /// <summary>
        /// The new modifier hides the base method, but the body only forwards to it, so callers get
        /// the same result whichever reference type they use.
        /// </summary>
        public new FuelSource GetFuelSource(int index)
        {
            return base.GetFuelSource(index);
        }
        #endregion

        #region Plant Results
        /// <summary>
        /// Maps the requested result to a column of the systems results and fetches it for the
        /// given period and combiner; for example, CompressorLoad selects column 8, which is passed
        /// with the period and combiner to COMHelpers.GetResultsDataFromSystems.
        /// </summary>
        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            int columnIndex;
            switch (result)
            {
                // The three shared plant results take their column from the base class, so those
                // indices are not fixed here.
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                    columnIndex = GetPlantBaseColumnIndex(result);
                    break;
                // CoolingDemand through AncillaryLoad use fixed columns 4 to 9, in the same order
                // as the available-results lists.
                case SystemsResultType.CoolingDemand:
                    columnIndex = 4;
                    break;
                case SystemsResultType.TotalConsumption:
                    columnIndex = 5;
                    break;
                case SystemsResultType.WaterCooling:
                    columnIndex = 6;
                    break;
                case SystemsResultType.IceReserve:
                    columnIndex = 7;
                    break;
                case SystemsResultType.CompressorLoad:
                    columnIndex = 8;
                    break;
                case SystemsResultType.AncillaryLoad:
                    columnIndex = 9;
                    break;
                // The when guard lets FanLoad through only for a chiller that is not water source;
                // for a water-source chiller the case does not match and FanLoad falls to default,
                // which throws.
                case SystemsResultType.FanLoad when !IsWaterSource:
                    columnIndex = 10;
                    break;
                // Any result not matched above, including a result from another component type,
                // raises ArgumentException naming the result and the current Type.
                default:
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());
            }

            return COMHelpers.GetResultsDataFromSystems(COMComponent, columnIndex, period, combiner);
        }
        #endregion
    }
}
