/*
 * Wraps a COM DHW group as a plant group and passes its load distribution and minimum return
 * temperature straight through to the COM object. GetResultsData turns a result type into a column
 * index, then hands that index, the period and the combiner to
 * COMHelpers.GetResultsDataFromSystems to read the values. The constructor tags the wrapper as a
 * DHWCollection and gives the base class the group cast to a plain PlantGroup.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using System;
using System.Collections.Generic;
using System.Linq;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    /// <summary>
    /// A group consisting of one or more DHW boilers or calorifiers
    /// </summary>
    public class DHWGroup: PlantGroup
    {
        #region IRSComponent<TPD.PlantGroup> overrides
        public override List<SystemsResultType> AvailableResults
        {
            get
            {
                // A new list is built on each read, so a caller that edits it changes no later
                // read; its four entries are exactly the cases GetResultsData accepts.
                return new List<SystemsResultType>
                {
                    SystemsResultType.FlowRate,
                    SystemsResultType.Pressure,
                    SystemsResultType.Temperature,
                    SystemsResultType.DHWDemand
                };
            }
        }
        #endregion

        #region Public Properties - Interface to InCalc COM component
        /// <summary>
        /// How the load is distributed between component connections.
        /// </summary>
        public TPD.tpdLoadDistribution LoadDistribution
        {
            get
            {
                dynamic LoadDistribution = this.COMComponent.LoadDistribution;

                // The dynamic COM value may arrive as a boxed int, which is cast to the enum here;
                // any other value goes back through the dynamic conversion below.
                if (LoadDistribution is int)
                {
                    return (TPD.tpdLoadDistribution)LoadDistribution;
                }

                return LoadDistribution;
            }
            set
            {
                this.COMComponent.LoadDistribution = value;
            }
        }
        /// <summary>
        /// Minimum acceptable return temperature
        /// </summary>
        public double MinimumReturnTemp
        {
            get
            {
                return this.COMComponent.MinimumReturnTemp;
            }
            set
            {
                this.COMComponent.MinimumReturnTemp = value;
            }
        }
        #endregion

        #region Public Methods - Interface to InCalc COM Component
        /// <summary>
        /// Retrieve a list of results data
        /// </summary>
        /// <param name="result"></param>
        /// <param name="period"></param>
        /// <param name="combiner"></param>
        /// <returns></returns>
        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            int columnIndex;
            switch (result)
            {
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                    // These three results share the column lookup of the plant base class.
                    columnIndex = this.GetPlantBaseColumnIndex(result);
                    break;

                case SystemsResultType.DHWDemand:
                    // DHW demand is read from fixed column 4 rather than from the base lookup.
                    columnIndex = 4;
                    break;

                default:
                    // Any result outside the four listed throws, so this switch and
                    // AvailableResults must be changed together.
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + this.Type.ToFullString());
            }

            return COMHelpers.GetResultsDataFromSystems(this.COMComponent, columnIndex, period, combiner);
        }
        #endregion

        #region C'tor

        /// <summary>
        /// Constructor from COM component
        /// </summary>
        /// <param name="group"></param>
        public DHWGroup(TPD.DHWGroup group) : base(SystemsComponentType.DHWCollection, (TPD.PlantGroup)group)
        {

        }
        #endregion
    }
}
