/*
 * Wraps a wind turbine COM object as a plant component. Its physical settings read and write
 * straight through to that object. Results are fetched by turning the requested result type into a
 * numeric selector that is handed to a shared systems helper, with wind speed and generated
 * electricity the only types accepted.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using System;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public class WindTurbine : PlantComponent
    {
        /// <summary>
        /// A new list is built on every read, so changes made by a caller never carry over.
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>()
        {
            SystemsResultType.WindSpeed,
            SystemsResultType.GeneratedElectricity                
        };

        public double HubHeight { get => COMComponent.HubHeight; set => COMComponent.HubHeight = value; }
        public double Area { get => COMComponent.Area; set => COMComponent.Area = value; }
        public double MinSpeed { get => COMComponent.MinSpeed; set => COMComponent.MinSpeed = value; }
        public double CutOffSpeed { get => COMComponent.CutOffSpeed; set => COMComponent.CutOffSpeed = value; }
        public int Multiplicity { get => COMComponent.Multiplicity; set => COMComponent.Multiplicity = value; }
        /// <summary>
        /// Each read wraps the COM efficiency in a fresh ProfileData, and no setter is offered.
        /// </summary>
        public ProfileData Efficiency => new ProfileData(COMComponent.Efficiency);

        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            int resultChooser;
            // Wind speed maps to selector 1 and generated electricity to 2, matching
            // AvailableResults.
            switch (result)
            {
                case SystemsResultType.WindSpeed:
                    resultChooser = 1;
                    break;

                case SystemsResultType.GeneratedElectricity:
                    resultChooser = 2;
                    break;

                // Any other result type throws before the COM helper is called.
                default: throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + this.Type.ToFullString());
            }

            return COMHelpers.GetResultsDataFromSystems(this.COMComponent, resultChooser, period, combiner);
        }

        public WindTurbine(TPD.WindTurbine comComponent) : base(SystemsComponentType.WindTurbine, comComponent) { }
    }
}
