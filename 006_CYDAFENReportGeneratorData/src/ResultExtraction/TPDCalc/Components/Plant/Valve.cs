/*
 * Wraps a TPD valve object as a plant component. Its design properties read and write straight
 * through to the underlying COM valve. Results extraction accepts only flow rate, pressure and
 * temperature, and turns each into a column index before reading the series for the chosen period
 * and combiner.
 */
using System.Collections.Generic;
using System.Linq;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using TPD;
using static TPD.tpdCombinerType;
using static TPD.tpdResultsPeriod;
using static CYDAFEN.ReportGenerator.Data.Enums.SystemsComponentType;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public class Valve : PlantComponent
    {
        /// <summary>
        /// A new list is built on every access, so a caller can change the list it gets without
        /// affecting later reads.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>
        {
            SystemsResultType.FlowRate, 
            SystemsResultType.Pressure, 
            SystemsResultType.Temperature
        };

        #region TPD Interop

        /// <summary>
        /// These properties hold no value of their own; every get and set goes straight to the
        /// wrapped COM valve.
        /// </summary>
        public double Capacity { get => COMComponent.Capacity; set => COMComponent.Capacity = value; }

        public double DesignCapacitySignal { get => COMComponent.DesignCapacitySignal; set => COMComponent.DesignCapacitySignal = value; }

        public double DesignFlowRate { get => COMComponent.DesignFlowRate; set => COMComponent.DesignFlowRate = value; }

        public double DesignPressureDrop { get => COMComponent.DesignPressureDrop; set => COMComponent.DesignPressureDrop = value; }

        #endregion

        #region Results extraction

        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            int selectedColumn;
            // This array repeats AvailableResults, so adding a result type means changing both
            // lists.
            if (new[] { SystemsResultType.FlowRate, SystemsResultType.Pressure, SystemsResultType.Temperature }.Contains(result))
            {
                selectedColumn = GetPlantBaseColumnIndex(result);
            }
            else
            {
                // Any other result type fails here, before any COM call is made.
                throw new System.ArgumentException($"{result.ToFullString()} is not listed as a result for a {Type.ToFullString()}");
            }
            return COMHelpers.GetResultsDataFromSystems(this.COMComponent, selectedColumn, period, combiner);
        }

        #endregion


        /// <summary>
        /// Passes the fixed Valve component type, along with the COM object, to the base class.
        /// </summary>
        public Valve(TPD.Valve comComponent) : base(SystemsComponentType.Valve, comComponent)
        {
        }

    }
}
