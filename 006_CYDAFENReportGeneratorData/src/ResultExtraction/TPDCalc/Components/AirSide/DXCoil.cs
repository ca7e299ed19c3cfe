/*
 * Wraps a TPD COM DX coil as a system component that reports the coil's settings and results.
 * Setpoints, bypass factor, duties and off-coil limits are read from the COM object and returned
 * in new ProfileData or SizedVariable wrappers. GetResultsData turns a requested result type into
 * a results column and reads that column for the given period and combiner. The coil's only
 * accepted primary plant collection is a refrigerant group, which can be set, read or removed.
 */
using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using TPD;
using RefrigerantGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.RefrigerantGroup;
using PlantGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantGroup;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    public class DXCoil : SystemComponent
    {
        /// <summary>
        /// Holds the same twelve result types that GetResultsData maps to a column: eight air-side
        /// values and four loads. A new list is built on every read.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>
        {
            // Air side
            SystemsResultType.FlowRate,
            SystemsResultType.Pressure,
            SystemsResultType.Temperature,
            SystemsResultType.HumidityRatio,
            SystemsResultType.RelativeHumidity,
            SystemsResultType.Wetbulb,
            SystemsResultType.Enthalpy,
            SystemsResultType.Pollutant,

            //Global
            SystemsResultType.SensibleHeatingLoad,
            SystemsResultType.SensibleCoolingLoad,
            SystemsResultType.LatentCoolingLoad,
            SystemsResultType.Condensation,
        };

        /// <summary>
        /// Each read builds a new ProfileData around the COM component's current value, so nothing
        /// is cached between reads.
        /// </summary>
        public ProfileData HeatingSetpoint => new ProfileData(COMComponent.HeatingSetpoint);
        public ProfileData CoolingSetpoint => new ProfileData(COMComponent.CoolingSetpoint);
        public ProfileData BypassFactor => new ProfileData(COMComponent.BypassFactor);
        public SizedVariable HeatingDuty => new SizedVariable(COMComponent.HeatingDuty);
        public SizedVariable CoolingDuty => new SizedVariable(COMComponent.CoolingDuty);
        /// <summary>
        /// The getter casts the COM value to the TPD enum, while the setter writes through the
        /// component cast to TPD.DXCoil.
        /// </summary>
        public TPD.tpdCoolingControlMethod ControlMethod
        {
            get => (TPD.tpdCoolingControlMethod)COMComponent.ControlMethod;
            set => (COMComponent as TPD.DXCoil).ControlMethod = value;
        }
        public ProfileData MinimumOffcoil => new ProfileData(COMComponent.MinimumOffcoil);
        public ProfileData MaximumOffcoil => new ProfileData(COMComponent.MaximumOffcoil);

        /// <summary>
        /// The primary collection is the coil's refrigerant group, fetched through the shared base
        /// group method.
        /// </summary>
        public override PlantGroup GetPrimaryCollection()
        {
            return BaseGetGroupMethod(() => GetRefrigerantGroup());
        }
        public override void SetPrimaryCollection(PlantGroup collection)
        {
            // Passing null removes the refrigerant group. Any other group type throws, and in that
            // branch collection is known to be non-null, so its Type can be read.
            switch (collection)
            {
                case RefrigerantGroup grp:
                    SetRefrigerantGroup(grp);
                    break;
                case null:
                    RemoveRefrigerantGroup();
                    break;
                default:
                    throw new System.ArgumentException("Cannot set a " + collection.Type.ToFullString() + " as the primary collection of a " + Type.ToFullString() + ".");
            }
        }
        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            int column;
            switch (result)
            {
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                case SystemsResultType.HumidityRatio:
                case SystemsResultType.RelativeHumidity:
                case SystemsResultType.Wetbulb:
                case SystemsResultType.Enthalpy:
                case SystemsResultType.Pollutant:
                    // Air-side results share their column numbers through the base helper instead
                    // of fixed numbers here.
                    column = GetAirSideBaseColumnIndex(result);
                    break;
                // The four load and condensation results use fixed columns 9 to 12. For example,
                // LatentCoolingLoad reads column 11.
                case SystemsResultType.SensibleHeatingLoad:
                    column = 9;
                    break;
                case SystemsResultType.SensibleCoolingLoad:
                    column = 10;
                    break;
                case SystemsResultType.LatentCoolingLoad:
                    column = 11;
                    break;
                case SystemsResultType.Condensation:
                    column = 12;
                    break;
                default:
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());
            }

            // The chosen column, period and combiner are passed together to the helper, which
            // reads the series from the COM component.
            return COMHelpers.GetResultsDataFromSystems(COMComponent, column, period, combiner);
        }


        #region Constructor
        /// <summary>
        /// The TPD coil becomes the COM component behind every property and result call.
        /// </summary>
        public DXCoil(TPD.DXCoil coil) : base(SystemsComponentType.DXCoil, coil) { }
        #endregion
    }
}
