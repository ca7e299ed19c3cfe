using System;
using System.Collections.Generic;
using System.Linq;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    /// <summary>
    /// Defines a cooling group in the IES Virtual Environment.
    /// </summary>
    public class CoolingGroup : PlantGroup
    {
        /// <summary>
        /// A list of available results from a <see cref="CoolingGroup"/>.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>()
        {
            SystemsResultType.FlowRate,
            SystemsResultType.Pressure,
            SystemsResultType.Temperature,
            SystemsResultType.CoolingDemand
        };

        /// <summary>
        /// The maximum return temperature.
        /// </summary>
        public double MaximumReturnTemp { get => COMComponent.MaximumReturnTemp; set => COMComponent.MaximumReturnTemp = value; }

        /// <summary>
        /// The variable flow capacity.
        /// </summary>
        public bool VariableFlowCapacity {
            get {
                dynamic vtResult = COMComponent.VariableFlowCapacity;
                // The COM side may return the flag as an integer variant rather than a bool, so
                // any nonzero value counts as true; other types are cast directly and throw if not
                // a bool.
                if (vtResult is int) return vtResult != 0;
                else return (bool)vtResult;
            }
            // The setter converts to the COM boolean variant form instead of passing a .NET bool.
            set => COMComponent.VariableFlowCapacity = COMHelpers.ConvertBoolToVT_BOOL(value);
        }

        /// <summary>
        /// The size fraction.
        /// </summary>
        public double SizeFraction { get => COMComponent.SizeFraction; set => COMComponent.SizeFraction = value; }

        /// <summary>
        /// The peak demand.
        /// </summary>
        public double PeakDemand { get => COMComponent.PeakDemand; set => COMComponent.PeakDemand = value; }

        /// <summary>
        /// Gets an array of result data stored in a cooling group, for the specified result, period, and combiner type.
        /// </summary>
        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            int sysColumn;
            switch (result)
            {
                // Flow rate, pressure and temperature share the base plant column layout, so their
                // index comes from the common lookup.
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                    sysColumn = GetPlantBaseColumnIndex(result);
                    break;
                case SystemsResultType.CoolingDemand:
                    // Cooling demand is not one of the shared plant columns, so it is read from a
                    // fixed systems column index.
                    sysColumn = 4;
                    break;
                default:
                    // Any result outside AvailableResults is rejected here rather than read from
                    // an arbitrary column.
                    throw new System.ArgumentException(result.ToFullString() + " is not listed as a result for a " +
                        Type.ToFullString());
            }

            return COMHelpers.GetResultsDataFromSystems(COMComponent, sysColumn, period, combiner);
        }

        /// <summary>
        /// The group is registered as a cooling collection and handed to the base class as a
        /// generic plant group.
        /// </summary>
        public CoolingGroup(TPD.CoolingGroup group) : base(SystemsComponentType.CoolingCollection, (TPD.PlantGroup)group) { }
    }
}
