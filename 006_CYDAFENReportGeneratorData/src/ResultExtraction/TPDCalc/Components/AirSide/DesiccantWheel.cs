/*
 * Wraps a desiccant wheel component from the plant simulation so that report code can read its
 * settings and results through the shared SystemComponent interface. Setting properties read from
 * the wrapped COM component on each access. The result types it offers are listed in
 * AvailableResults, and GetResultsData turns each one into the numeric index that is passed to
 * COMHelpers. Its primary collection is read and written as an electrical group.
 */
using System;
using System.Collections.Generic;

using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{

    public class DesiccantWheel : SystemComponent
    {

        #region Properties

        /// <summary>
        /// A new list is built on every read, so callers can change it without affecting later
        /// reads. Its order matches the codes 1 to 15 used in GetResultsData.
        /// </summary>
        public override List<SystemsResultType> AvailableResults
        {
            get
            {
                return new List<SystemsResultType>()
                {
                    SystemsResultType.FlowRate,
                    SystemsResultType.FlowRate2,
                    SystemsResultType.Pressure,
                    SystemsResultType.Pressure2,
                    SystemsResultType.Temperature,
                    SystemsResultType.Temperature2,
                    SystemsResultType.HumidityRatio,
                    SystemsResultType.HumidityRatio2,
                    SystemsResultType.RelativeHumidity,
                    SystemsResultType.RelativeHumidity2,
                    SystemsResultType.Enthalpy,
                    SystemsResultType.Enthalpy2,
                    SystemsResultType.Pollutant,
                    SystemsResultType.Pollutant2,
                    SystemsResultType.ElectricalLoad
                };
            }
        }

        /// <summary>
        /// Each read builds a new ProfileData around the COM component's current profile, and this
        /// class caches none of them.
        /// </summary>
        public ProfileData SensibleEfficiency { get { return new ProfileData(COMComponent.SensibleEfficiency); } }
        public ProfileData Reactivation { get { return new ProfileData(COMComponent.Reactivation); } }

        public ProfileData MinimumRH { get { return new ProfileData(COMComponent.MinimumRH); } }
        public ProfileData MaximumRH { get { return new ProfileData(COMComponent.MaximumRH); } }
        public ProfileData SensibleHEEfficiency { get { return new ProfileData(COMComponent.SensibleHEEfficiency); } }
        public ProfileData LatentHEEfficiency { get { return new ProfileData(COMComponent.LatentHEEfficiency); } }
        /// <summary>
        /// This is the only setting here that can be assigned, and the assignment goes straight to
        /// the COM component.
        /// </summary>
        public TPD.tpdSetpointMethod HESetpointMethod { get { return COMComponent.HESetpointMethod; } set { COMComponent.HESetpointMethod = value; } }
        public ProfileData HESetpoint { get { return new ProfileData(COMComponent.HESetpoint); } }
        public ProfileData ElectricalLoad { get { return new ProfileData(COMComponent.ElectricalLoad); } }

        #endregion // Properties

        #region Methods

        /// <summary>
        /// A wheel's primary collection is its electrical group. The lambda leaves the
        /// GetElectricalGroup1 call for BaseGetGroupMethod to make.
        /// </summary>
        public override PlantGroup GetPrimaryCollection()
        {
            return BaseGetGroupMethod(() => GetElectricalGroup1());
        }

        /// <summary>
        /// Each supported result type is mapped to a 1-based code for the COM results call. Paired
        /// types take consecutive codes, so Temperature gives 5 and Temperature2 gives 6.
        /// </summary>
        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            int resultVal;
            switch (result)
            {
                case SystemsResultType.FlowRate: resultVal = 1; break;
                case SystemsResultType.FlowRate2: resultVal = 2; break;
                case SystemsResultType.Pressure: resultVal = 3; break;
                case SystemsResultType.Pressure2: resultVal = 4; break;
                case SystemsResultType.Temperature: resultVal = 5; break;
                case SystemsResultType.Temperature2: resultVal = 6; break;
                case SystemsResultType.HumidityRatio: resultVal = 7; break;
                case SystemsResultType.HumidityRatio2: resultVal = 8; break;
                case SystemsResultType.RelativeHumidity: resultVal = 9; break;
                case SystemsResultType.RelativeHumidity2: resultVal = 10; break;
                case SystemsResultType.Enthalpy: resultVal = 11; break;
                case SystemsResultType.Enthalpy2: resultVal = 12; break;
                case SystemsResultType.Pollutant: resultVal = 13; break;
                case SystemsResultType.Pollutant2: resultVal = 14; break;
                case SystemsResultType.ElectricalLoad: resultVal = 15; break;
                default:
                    // Any result type outside the fifteen handled above throws here. The message
                    // names both the result and this component's type.
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());
            }
            // The period and combiner arguments are passed on unchanged, so this method only
            // chooses which result series is fetched.
            return COMHelpers.GetResultsDataFromSystems(COMComponent, resultVal, period, combiner);
        }

        /// <summary>
        /// This mirrors GetPrimaryCollection, so the given collection is stored as an electrical
        /// group.
        /// </summary>
        public override void SetPrimaryCollection(PlantGroup collection)
        {
            SetCollectionForElectricalComponent(collection);
        }

        #endregion // Methods

        #region Constructors

        /// <summary>
        /// The COM wheel is passed to the base class together with the DesiccantWheel component
        /// type.
        /// </summary>
        public DesiccantWheel(TPD.DesiccantWheel wheel) : base(SystemsComponentType.DesiccantWheel, wheel) { }

        #endregion // Constructors

    }

}
