/*
 * Wraps a TPD heating group COM object, so that every property reads and writes straight through
 * to `COMComponent` with no local caching. `AvailableResults` lists the four result kinds this
 * group supports. `GetResultsData` turns each one into a results column index and passes it, with
 * the period and combiner, to the shared COM helper. Results can be fetched as soon as the
 * constructor has passed the wrapped object to the base class.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using TPD;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public class HeatingGroup : PlantGroup
    {
        public override List<SystemsResultType> AvailableResults
        {
            get 
            { 
                return new List<SystemsResultType>
                {
                    //Available results see '13.2.4.15 HeatingDemand Results'; pg 333 in TPD 64bit Ref Man
                    SystemsResultType.FlowRate,
                    SystemsResultType.Pressure,
                    SystemsResultType.Temperature,
                    SystemsResultType.HeatingDemand,
                };
            }
        }

        public double MinimumReturnTemp
        {
            get { return COMComponent.MinimumReturnTemp; }
            set { COMComponent.MinimumReturnTemp = value; }
        }

        public bool VariableFlowCapacity
        {
            get
            {
                // The COM value can arrive as an int or as a bool, so both forms are handled.
                var flag = COMComponent.VariableFlowCapacity;
                // Any non-zero int counts as true; a non-int value is cast directly to bool.
                if (flag is int)
                    return flag == 0 ? false : true;
                return (bool)flag;
            }
            // The value is converted to the COM boolean form before it is written.
            set { COMComponent.VariableFlowCapacity = value.ConvertBoolToVT_BOOL(); }
        }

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

        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            //Get the PlantBase index value from the SystemsResultType
            int index;
            // `FlowRate`, `Pressure` and `Temperature` use the base class column lookup, while
            // `HeatingDemand` has its own fixed column 4. Any other result throws, so this switch
            // must stay in step with `AvailableResults`.
            switch (result)
            {
                case SystemsResultType.FlowRate:
                    index = GetPlantBaseColumnIndex(result);
                    break;
                case SystemsResultType.Pressure:
                    index = GetPlantBaseColumnIndex(result);
                    break;
                case SystemsResultType.Temperature:
                    index = GetPlantBaseColumnIndex(result);
                    break;
                case SystemsResultType.HeatingDemand:
                    index = 4;
                    break;
                default:
                    throw new ArgumentException($"{result.ToFullString()} is not listed as a result for a {Type.ToFullString()}");
            }

            return COMHelpers.GetResultsDataFromSystems(COMComponent, index, period, combiner);
        }

        /// <summary>
        /// The COM group is stored under `HeatingCollection` as its component type.
        /// </summary>
        public HeatingGroup(TPD.HeatingGroup comGroup) : base(SystemsComponentType.HeatingCollection, (TPD.PlantGroup)comGroup) {}
    }
}
