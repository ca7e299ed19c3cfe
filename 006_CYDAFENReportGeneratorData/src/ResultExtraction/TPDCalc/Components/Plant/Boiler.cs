using ComponentList = System.Collections.Generic.List<CYDAFEN.ReportGenerator.Data.Enums.SystemsResultType>;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using TPD;
using ResultType = CYDAFEN.ReportGenerator.Data.Enums.SystemsResultType;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public class Boiler : PlantComponent
    {
		/// <summary>
		/// Each call builds a new list, so a caller that changes it does not affect later calls.
		/// Every entry here must have a case in GetResultsData, or that call throws.
		/// </summary>
		public override ComponentList AvailableResults => new ComponentList ()
        {
            ResultType.FlowRate, ResultType.Pressure, ResultType.Temperature,
            ResultType.HeatingDemand,
            ResultType.TotalConsumption, ResultType.PrimaryConsumption, ResultType.AncillaryLoad
        };

        #region XML-Returned Values

        /// <summary>
        /// Gets or sets the design temperature difference between the boiler flow and return.
        /// </summary>
        public double DesignDeltaT
        {
            get => COMComponent.DesignDeltaT;
            set => COMComponent.DesignDeltaT = value;
        }

        /// <summary>
        /// Gets or sets the thermal power capacity in kW.
        /// </summary>
        public double Capacity
        {
            get => COMComponent.Capacity;
            set => COMComponent.Capacity = value;
        }

        /// <summary>
        /// Gets or sets the pressure drop between the boiler flow and return in Pa.
        /// </summary>
        public double DesignPressureDrop
        {
            get => COMComponent.DesignPressureDrop;
            set => COMComponent.DesignPressureDrop = value;
        }

        /// <summary>
        /// Gets or sets whether to include heat losses in sizing conditions (only valid for flow systems).
        /// </summary>
        public bool LossesInSizing
        {
            get => COMComponent.LossesInSizing;
            set => COMComponent.LossesInSizing = value;
        }

        /// <summary>
        /// Gets the temperature profile for the boiler system in C.
        /// </summary>
        public ProfileData Setpoint => new ProfileData(COMComponent.Setpoint);

        /// <summary>
        /// Gets the efficiency profile for the boiler system.
        /// </summary>
        public ProfileData Efficiency => new ProfileData(COMComponent.Efficiency);

        /// <summary>
        /// Gets the duty of the boiler system.
        /// </summary>
        public SizedVariable Duty => new SizedVariable(COMComponent.Duty);

        /// <summary>
        /// Gets the profile for extra electrical loads associated with the boiler components above and beyond fans and pumps. Values are in kW. E.g. fuel-trim fans.
        /// </summary>
        public ProfileData AncillaryLoad => new ProfileData(COMComponent.AncillaryLoad);

        #endregion

        #region Extractor Methods

        /// <summary>
        /// Maps the requested result type to a column in the boiler's systems results and returns
        /// that column for the given period and combiner. Throws ArgumentException for any type
        /// outside AvailableResults.
        /// </summary>
        public override double[] GetResultsData(ResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            int ColumnIndex;
            switch (result)
            {
                // Columns 4 to 7 are the boiler-specific results; they follow the shared columns
                // that GetPlantBaseColumnIndex resolves for flow rate, pressure and temperature.
                case ResultType.HeatingDemand:
                    ColumnIndex = 4; break;
                case ResultType.TotalConsumption:
                    ColumnIndex = 5; break;
                case ResultType.PrimaryConsumption:
                    ColumnIndex = 6; break;
                case ResultType.AncillaryLoad:
                    ColumnIndex = 7; break;
                // These three results share their column layout with other plant components, so
                // the index comes from the base class rather than being fixed here.
                case ResultType.FlowRate:
                case ResultType.Pressure:
                case ResultType.Temperature:
                    ColumnIndex = GetPlantBaseColumnIndex(result); break;
                default:
                    throw new System.ArgumentException($"{result.ToFullString()} is not listed as a result for a {Type.ToFullString()}");
            }
            return HelperMethods.COMHelpers.GetResultsDataFromSystems(COMComponent, ColumnIndex, period, combiner);
        }

        #endregion

        /// <summary>
        /// Registers the component as a boiler type, which the exception message in GetResultsData
        /// reports.
        /// </summary>
        public Boiler(BoilerPlant boiler) : base(Enums.SystemsComponentType.Boiler, boiler) { }
    }
}
