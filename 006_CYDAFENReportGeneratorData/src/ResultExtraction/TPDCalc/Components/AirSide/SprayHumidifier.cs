/*
 * Wraps a TPD spray humidifier COM object so report code can read its settings and extract its
 * simulation results. The properties pass straight through to the COM object, wrapping profile and
 * sized values in helper objects. The component's Flags value decides whether it is treated as a
 * spray humidifier or a direct evaporative cooler, both at construction and whenever that flag is
 * set. Result requests are mapped to column indices and read from the systems results, and the
 * plant group it belongs to is its electrical group.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using System;
using System.Collections.Generic;
using TPD;
using PlantGroup = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantGroup;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    public class SprayHumidifier : SystemComponent
    {
        #region Available Results

        /// <summary>
        /// Each get builds a new list, and it names exactly the eleven results that GetResultsData
        /// accepts; any other result requested there throws.
        /// </summary>
        public override List<SystemsResultType> AvailableResults
        {
            get
            {
                return new List<SystemsResultType>()
                {
                    SystemsResultType.FlowRate,
                    SystemsResultType.Pressure,
                    SystemsResultType.Temperature,
                    SystemsResultType.HumidityRatio,
                    SystemsResultType.RelativeHumidity,
                    SystemsResultType.Wetbulb,
                    SystemsResultType.Enthalpy,
                    SystemsResultType.Pollutant,
                    SystemsResultType.WaterUse,
                    SystemsResultType.ElectricalLoad,
                    SystemsResultType.CoolingLoad,
                };
            }
        }

        #endregion

        #region Fields

        public bool IsDirectEvaporativeCooler
        {
            //Direct evaporative coolers are represented in TPD as Spray Humidifiers with a specific term set within support script array index 1
            //In this scenario, the IsDevapLite flag is set, so this if statement checks for 0 within the component's flags
            get
            {
                // Any nonzero Flags value reads as true, not only 1, although the setter itself
                // only ever writes 0 or 1.
                if (COMComponent.Flags == 0) { return false; }
                else { return true; }
            }
            set
            {
                // Flags and Type are changed together so the reported component type stays
                // consistent with the flag stored in TPD.
                if (value == true)
                {
                    COMComponent.Flags = 1;
                    Type = SystemsComponentType.DirectEvaporativeCooler; //Overriding the type that was given in the constructor
                }
                else
                {
                    COMComponent.Flags = 0;
                    Type = SystemsComponentType.SprayHumidifier; //Overriding the type that was given in the constructor
                }
            }
        }

        public int TankHours
        {
            get
            {
                return COMComponent.TankHours;
            }
            set
            {
                COMComponent.TankHours = value;
            }
        }

        public ProfileData Setpoint
        {
            get
            {
                // Each get wraps a fresh ProfileData around whatever the COM object holds at that
                // moment, so repeated reads give separate wrapper instances.
                return new ProfileData(COMComponent.Setpoint);
            }
        }

        public ProfileData Effectiveness
        {
            get
            {
                return new ProfileData(COMComponent.Effectiveness);
            }
        }

        public SizedVariable WaterFlowCapacity
        {
            get
            {
                return new SizedVariable(COMComponent.WaterFlowCapacity);
            }
        }

        public ProfileData ElectricalLoad
        {
            get
            {
                return new ProfileData(COMComponent.ElectricalLoad);
            }
        }

        public SizedVariable TankVolume
        {
            get
            {
                return new SizedVariable(COMComponent.TankVolume);
            }
        }

        #endregion

        #region Connections and Relationships

        public override PlantGroup GetPrimaryCollection()
        {
            // The lambda is passed rather than its result, so BaseGetGroupMethod controls when the
            // electrical group lookup runs.
            return BaseGetGroupMethod(() => GetElectricalGroup1());
        }

        #endregion

        #region Results

        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            int mindex;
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
                    // All eight air-side results share the column numbering supplied by the base
                    // class helper, while the three results below use fixed indices specific to
                    // this component.
                    mindex = GetAirSideBaseColumnIndex(result);
                    break;
                case SystemsResultType.WaterUse:
                    // For example, WaterUse gives mindex 9, which is passed unchanged with the
                    // period and combiner to GetResultsDataFromSystems.
                    mindex = 9;
                    break;
                case SystemsResultType.CoolingLoad:
                    mindex = 10;
                    break;
                case SystemsResultType.ElectricalLoad:
                    mindex = 11;
                    break;
                default:
                    // The message uses the current Type, so a flagged component is reported as a
                    // direct evaporative cooler.
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());
            }
            return COMHelpers.GetResultsDataFromSystems(COMComponent, mindex, period, combiner);
        }

        #endregion

        #region Methods

        public override void SetPrimaryCollection(PlantGroup collection)
        {
            // This mirrors GetPrimaryCollection, which reads from the electrical group, so the
            // group set here should be the one read back there.
            SetCollectionForElectricalComponent(collection);
        }

        #endregion

        #region Constructor

        public SprayHumidifier(TPD.SprayHumidifier humidifier) : base(SystemsComponentType.SprayHumidifier, humidifier)
        {
            // This runs after the base constructor has been given the COM object, since the
            // property reads its Flags; the check only reads the flag and never writes it back.
            if (IsDirectEvaporativeCooler)
            {
                Type = SystemsComponentType.DirectEvaporativeCooler;
            }
        }

        #endregion
    }
}
