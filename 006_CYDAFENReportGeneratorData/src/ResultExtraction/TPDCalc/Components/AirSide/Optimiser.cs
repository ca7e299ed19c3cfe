using System;
using System.Collections.Generic;
using TPDCOM = TPD;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    public class Optimiser : SystemComponent
    {
        #region Overridden Properties
        /// <summary>
        /// A new list is built on every access, so callers may modify the returned list without
        /// affecting later calls.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>()
        {
            SystemsResultType.FlowRate,
            SystemsResultType.Pressure,
            SystemsResultType.Temperature,
            SystemsResultType.HumidityRatio,
            SystemsResultType.Wetbulb,
            SystemsResultType.RelativeHumidity,
            SystemsResultType.Enthalpy,
            SystemsResultType.Pollutant
        };
        #endregion

        #region Properties
        /// <summary>
        /// Determines if the <see cref="COM.Optimiser"/> is a fresh air mixing box
        /// </summary>
        /// <remarks>
        /// If <see cref="COM.Optimiser.Flags"/> is equal to <c>1</c>, the <see cref="COM.Optimiser"/>
        /// is configured as a fresh air mixing box, <c>0</c> for air-side ecnonomiser
        /// </remarks>
        public bool IsFreshAirMixingBox
        {
            get
            {
                // Any non-zero Flags value counts as a mixing box, not only 1, so unexpected flag
                // values still read as true.
                if (COMComponent.Flags == 0) return false;
                return true;
            }
            set
            {
                // Flags and Type are always written together so the wrapper's Type never disagrees
                // with the COM setting. Setting Flags directly on the COM object would leave Type
                // stale.
                if (value)
                {
                    COMComponent.Flags = 1;
                    Type = SystemsComponentType.FreshAirMixingBox;
                }
                else
                {
                    COMComponent.Flags = 0;
                    Type = SystemsComponentType.AirSideEconomiser;
                }
            }
        }

        /// <summary>
        /// Get and set the maximum flow rate through the economiser when it is operating in free-cooling
        /// </summary>
        /// <exception cref="COMException"/>
        public double Capacity
        {
            // This reads and writes straight through to the COM object on every access, with no
            // caching, so each call can raise a COM error.
            get => COMComponent.Capacity;
            set => COMComponent.Capacity = value;
        }

        public double DesignPressureDrop
        {
            get => COMComponent.DesignPressureDrop;
            set => COMComponent.DesignPressureDrop = value;
        }

        /// <summary>
        /// This is a straight pass-through. The value is stored on the COM object whether or not
        /// the unit is in mixing-box mode.
        /// </summary>
        public TPDCOM.tpdOptimiserScheduleMode ScheduleMode
        {
            get => COMComponent.ScheduleMode;
            set => COMComponent.ScheduleMode = value;
        }

        /// <summary>
        /// Get and set the design flow type for the minimum fresh air rate
        /// <para>
        /// Only valid for fresh air mixing boxes
        /// </para>
        /// </summary>
        public TPDCOM.tpdFlowRateType DesignFlowType
        {
            // Reads and writes go to the COM object even when IsFreshAirMixingBox is false, so no
            // mode check guards this setting.
            get => COMComponent.DesignFlowType;
            set => COMComponent.DesignFlowType = value;
        }

        /// <summary>
        /// Get and set the minimum outside air type for the minimum fresh air option
        /// <para>
        /// Only valid for fresh air mixing boxes
        /// </para>
        /// </summary>
        public TPDCOM.tpdFlowRateType MinFreshAirType
        {
            // Like DesignFlowType, this is not checked against IsFreshAirMixingBox before being
            // passed to the COM object.
            get => COMComponent.MinFreshAirType;
            set => COMComponent.MinFreshAirType = value;
        }

        /// <summary>
        /// Get the design flow rate for an enthalpy controlled fresh air mixing box
        /// </summary>
        /// <remarks>
        /// The returned <see cref="SizedFlowVariable"/> object has properties 
        /// in m<sup>3</sup>/s and L/s, with no heights and densities supplied, though 
        /// this does have an effect on the conversion and vice-versa.
        /// <para>
        /// Only valid for fresh air mixing boxes
        /// </para>
        /// </remarks>
        /// <exception cref="Exceptions.COMException"/>
        public SizedFlowVariable DesignFlowRate => new SizedFlowVariable(COMComponent.DesignFlowRate);

        /// <summary>
        /// Get the enthalpy controlled setpoint for an enthalpy controlled fresh air mixing box
        /// </summary>
        /// <remarks>
        /// The returned <see cref="ProfileData"/> object is unlinked, therefore modifying it will not 
        /// affect the simulation. The properties <see cref="ProfileData.Units"/> and 
        /// <see cref="ProfileData.Type"/> are <c>Enthalpy</c> and <c>Degree C</c> respectively.
        /// <para>
        /// Only valid for fresh air mixing boxes
        /// </para>
        /// </remarks>
        /// <exception cref="Exceptions.COMException"/>
        public ProfileData Setpoint => new ProfileData(COMComponent.Setpoint); // KJ per Kg dry air

        /// <summary>
        /// Get the minimum fresh air rate for an enthalpy controlled fresh air mixing box
        /// </summary>
        /// <remarks>
        /// The returned <see cref="SizedFlowVariable"/> object has properties 
        /// in m<sup>3</sup>/s and L/s, with no heights and densities supplied, though 
        /// this does have an effect on the conversion and vice-versa.
        /// <para>
        /// Only valid for fresh air mixing boxes
        /// </para>
        /// </remarks>
        /// <exception cref="Exceptions.COMException"/>
        public SizedFlowVariable MinFreshAirRate => new SizedFlowVariable(COMComponent.MinFreshAirRate);
        #endregion

        #region Component Members
        public override PlantGroup GetPrimaryCollection()
        {
            // An optimiser has no primary plant collection, so callers must handle a null return.
            return null;
        }

        public override double[] GetResultsData(SystemsResultType result, TPDCOM.tpdResultsPeriod period = TPDCOM.tpdResultsPeriod.tpdResultsPeriodAnnual, TPDCOM.tpdCombinerType combiner = TPDCOM.tpdCombinerType.tpdCombinerTypeMean)
        {
            int colIndex;
            switch (result)
            {
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                case SystemsResultType.HumidityRatio:
                case SystemsResultType.Wetbulb:
                case SystemsResultType.RelativeHumidity:
                case SystemsResultType.Enthalpy:
                case SystemsResultType.Pollutant:
                    // This case list must match AvailableResults. A result added there but not
                    // here reaches the default branch and throws.
                    colIndex = GetAirSideBaseColumnIndex(result);
                    break;
                default:
                    // Unsupported results throw rather than returning an empty array, and the
                    // message uses the current Type, so it reflects the economiser or mixing-box
                    // mode.
                    throw new ArgumentException($"{result.ToFullString()} is not listed as a result for a {Type.ToFullString()}");
            }

            // The period and combiner default to annual and mean when the caller omits them.
            return COMHelpers.GetResultsDataFromSystems(COMComponent, colIndex, period, combiner);
        }

        public override void SetPrimaryCollection(PlantGroup collection)
        {
            // This always throws, whatever collection is passed. The message reads
            // collection.Type, so the argument is dereferenced before the throw.
            throw new ArgumentException("Cannot set a " + collection.Type.ToFullString() + " as the primary collection of a " + Type.ToFullString() + ".");
        }
        #endregion

        #region Constructors
        /// <summary>
        /// The base is always given AirSideEconomiser, then corrected here. The check must follow
        /// the base call because IsFreshAirMixingBox reads COMComponent, which the base constructor
        /// supplies.
        /// </summary>
        public Optimiser(TPDCOM.Optimiser optimiser) : base(SystemsComponentType.AirSideEconomiser, optimiser)
        {
            // Set Type to FreshAirMixingBox depending on optimiser properties
            if (IsFreshAirMixingBox)
            {
                Type = SystemsComponentType.FreshAirMixingBox;
            }
        }
        #endregion
    }
}
