/*
 * Exposes a refrigerant plant group's results and pipe length by wrapping a TPD refrigerant group,
 * handed to the base class as a plant group. GetResultsData maps each requested result type to a
 * results column, then reads that column through COMHelpers for the given period and combiner.
 */
using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public class RefrigerantGroup : PlantGroup
    {
        /// <summary>
        /// A new list is built on every read, so callers may change it without affecting other
        /// callers.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>
        { SystemsResultType.FlowRate, SystemsResultType.Pressure, SystemsResultType.Temperature, SystemsResultType.RefrigerantDemand,
            SystemsResultType.HeatingDemand, SystemsResultType.CoolingDemand };

        /// <summary>
        /// Each read wraps the current COM value in a new ProfileData; setting null throws
        /// NullReferenceException when COMData is read.
        /// </summary>
        public ProfileData PipeLength { get => new ProfileData(COMComponent.PipeLength); set => COMComponent.PipeLength = value.COMData; }

        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            int column;
            switch (result)
            {
                // These three share the base class's column mapping, while the demand results use
                // the fixed columns 4, 5 and 6.
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                    column = GetPlantBaseColumnIndex(result);
                    break;
                case SystemsResultType.RefrigerantDemand:
                    column = 4;
                    break;
                case SystemsResultType.HeatingDemand:
                    column = 5;
                    break;
                case SystemsResultType.CoolingDemand:
                    column = 6;
                    break;
                // Any result outside AvailableResults throws an exception naming both the result
                // and this component's type.
                default:
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());
            }

            return COMHelpers.GetResultsDataFromSystems(COMComponent, column, period, combiner);
        }

        /// <summary>
        /// The base receives the group as a TPD.PlantGroup, tagged as a RefrigerantCollection
        /// component.
        /// </summary>
        public RefrigerantGroup(TPD.RefrigerantGroup group) : base(SystemsComponentType.RefrigerantCollection, (TPD.PlantGroup)group)
        {
            // Nothing further
        }
    }
}
