/*
 * Wraps a TPD steam group so the report generator can treat it as a plant group. Size fraction and
 * peak demand read and write straight through to the underlying COM component. Result requests are
 * turned into a column index that the shared systems helper uses to fetch data for the chosen
 * period and combiner.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using System;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    /// <summary>
    /// Wrapper class to help integration TPD SteamGroup objects with the rest of the report generator
    /// </summary>
    public class SteamGroup : PlantGroup
    {
        #region Members
        public override List<SystemsResultType> AvailableResults
        {
            get
            {
                // A new list is built on every read, so a caller that changes the returned list
                // does not affect later reads.
                return new List<SystemsResultType>()
                {
                    SystemsResultType.FlowRate,
                    SystemsResultType.Pressure,
                    SystemsResultType.Temperature,
                    SystemsResultType.SteamDemand
                };
            }
        }
        /// <summary>
        /// The fraction of peak steam demand this distribution system will demand at this instance
        /// </summary>
        public double SizeFraction
        {
            get { return COMComponent.SizeFraction; }
            set { COMComponent.SizeFraction = value; }
        }
        public double PeakDemand
        {
            get { return COMComponent.PeakDemand; }
            set { COMComponent.PeakDemand = value; }
        }
        #endregion

        #region Indexors
        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            int resultIndex;
            // Flow rate, pressure and temperature share the plant base column lookup; steam demand
            // has its own fixed column.
            switch (result)
            {
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                    resultIndex = GetPlantBaseColumnIndex(result);
                    break;
                case SystemsResultType.SteamDemand:
                    resultIndex = 4;
                    break;
                default:
                    // Any result outside the four listed in AvailableResults is rejected, with
                    // both the result and this component's type named in the message.
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());
            }

            return COMHelpers.GetResultsDataFromSystems(COMComponent, resultIndex, period, combiner);
        }
        #endregion

        #region Constructor
        /// <summary>
        /// The base class records the component type as a steam collection and stores the group as
        /// a plant group.
        /// </summary>
        public SteamGroup(TPD.SteamGroup group) : base(SystemsComponentType.SteamCollection, (TPD.PlantGroup)group)
        {
        }
        #endregion
    }
}
