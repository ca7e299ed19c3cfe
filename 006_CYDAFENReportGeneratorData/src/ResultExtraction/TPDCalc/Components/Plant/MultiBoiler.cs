using System;
using System.Collections.Generic;
using TPD;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    /// <summary>
    /// Wraps a multi-boiler plant item. Most settings read and write the underlying COM object
    /// directly, with no local caching.
    /// </summary>
    public class MultiBoiler : PlantComponent
    {
        #region Overrides

        /// <summary>
        /// Gets the available results for the component type.
        /// </summary>
        public override List<SystemsResultType> AvailableResults
        {
            get
            {
                return new List<SystemsResultType>
                {
                    SystemsResultType.FlowRate,
                    SystemsResultType.Pressure,
                    SystemsResultType.Temperature,
                    SystemsResultType.HeatingDemand,
                    SystemsResultType.TotalConsumption,
                    SystemsResultType.PrimaryConsumption,
                    SystemsResultType.AncillaryLoad
                };
            }
        }

        #endregion

        #region Type Specific Properties

        /// <summary>
        /// Profile of LTHW supply flow temperature set-point. Single point profile used if the set point is a single constant.
        /// </summary>
        public ProfileData Setpoint
        {
            // Builds a new wrapper on every read, so changes made through one returned instance
            // are not reflected in an instance read earlier.
            get { return new ProfileData(this.COMComponent.Setpoint); }
        }

        /// <summary>
        /// Design value of total heating load to be met by plant item.  (Gross value of off-peak and peak rates.)
        /// </summary>
        public SizedVariable Duty
        {
            // A new SizedVariable wrapper is created on each access around the COM duty object.
            get { return new SizedVariable(this.COMComponent.Duty); }
        }

        /// <summary>
        /// Primary/secondary difference temperature used in sizing the DHW/heating plant.
        /// </summary>
        public double DesignDeltaT
        {
            get { return this.COMComponent.DesignDeltaT; }
            set { this.COMComponent.DesignDeltaT = value; }
        }

        /// <summary>
        /// Plant capacity in absence of oversizing allowance (i.e. between -25% and -10% for heating systems).
        /// </summary>
        public double Capacity
        {
            get { return this.COMComponent.Capacity; }
            set { this.COMComponent.Capacity = value; }
        }

        /// <summary>
        /// Design value of decrease in pressure head across the heating or DHW/heating plant at design temperature difference.
        /// </summary>
        public double DesignPressureDrop
        {
            get { return this.COMComponent.DesignPressureDrop; }
            set { this.COMComponent.DesignPressureDrop = value; }
        }

        /// <summary>
        /// The boiler sequence specified on the plant input sheet.
        /// </summary>
        public tpdBoilerSequence Sequence
        {
            // The cast turns the value from the COM property into the enum type. The setter passes
            // the enum value straight through.
            get { return (tpdBoilerSequence) this.COMComponent.Sequence; }
            set { this.COMComponent.Sequence = value; }
        }

        /// <summary>
        /// The multiplicity of boilers in the multiboiler. 
        /// </summary>
        public int Multiplicity
        {
            // Sets the upper bound for every boilerNo argument in this class. The per-boiler get
            // and set methods pass boilerNo to COM without checking it, unlike
            // GetResultsDataMultiBoiler.
            get { return this.COMComponent.Multiplicity; }
            set { this.COMComponent.Multiplicity = value; }
        }

        /// <summary>
        /// Whether to model boiler/distribution losses exactly when sizing the boilers - this means that performance 
        /// at design is not likely to be as shown on the input sheet.  The boilers will be sized to meet the design 
        /// demand exactly. If 'losses in sizing' is false, then the boilers will be slightly oversized to allow for the 
        /// lost heat (distribution and ATW).
        /// </summary>
        public bool LossesInSizing
        {
            get { return this.COMComponent.LossesInSizing; }
            set { this.COMComponent.LossesInSizing = value; }
        }

        /// <summary>
        /// Thermal efficiency (higher heat value) when operating as fraction of boiler capacity.
        /// </summary>
        /// <param name="boilerNo">The boiler number from 1 - multiplicity.</param>
        public ProfileData GetBoilerEfficiency(int boilerNo)
        {
            // Returns a profile of efficiency against part-load fraction for a single boiler. The
            // boiler number is passed to COM without a range check.
            return new ProfileData(COMComponent.GetBoilerEfficiency(boilerNo));
        }

        /// <summary>
        /// Partition in order to spread demand efficiently between multiple boilers.
        /// </summary>
        /// <param name="boilerNo">The boiler number from 1 - multiplicity.</param>
        /// <returns></returns>
        public double GetBoilerPercentage(int boilerNo)
        {
            return COMComponent.GetBoilerPercentage(boilerNo);
        }

        /// <summary>
        /// Partition in order to spread demand efficiently between multiple boilers.
        /// </summary>
        /// <param name="boilerNo">The boiler number from 1 - multiplicity.</param>
        /// <param name="val">The value to set.</param>
        public void SetBoilerPercentage(int boilerNo, double val)
        {
            // Writes straight to the COM component. Nothing here checks that the boiler
            // percentages stay consistent with each other.
            COMComponent.SetBoilerPercentage(boilerNo, val);
        }

        /// <summary>
        /// Fraction of classed boiler capacity when boiler switched on and off in multiple boiler plant.
        /// </summary>
        /// <param name="boilerNo">The boiler number from 1 - multiplicity.</param>
        /// <returns></returns>
        public double GetBoilerThreshold(int boilerNo)
        {
            return COMComponent.GetBoilerThreshold(boilerNo);
        }

        /// <summary>
        /// Fraction of classed boiler capacity when boiler switched on and off in multiple boiler plant.
        /// </summary>
        /// <param name="boilerNo">The boiler number from 1 - multiplicity.</param>
        /// <param name="val">The value to set.</param>
        public void SetBoilerThreshold(int boilerNo, double val)
        {
            // Writes straight to the COM component with no range check on boilerNo or val.
            COMComponent.SetBoilerThreshold(boilerNo, val);
        }

        /// <summary>
        /// Electrical demand for plant ancillaries for each boiler in multiboiler plant.
        /// </summary>
        /// <param name="boilerNo">The boiler number from 1 - multiplicity.</param>
        public ProfileData GetBoilerAncillaryLoad(int boilerNo)
        {
            return new ProfileData(COMComponent.GetBoilerAncillaryLoad(boilerNo));
        }

        /// <summary>
        /// Gets the result data from the system.
        /// See description for a list of component result and mapping to column indexes.
        /// </summary>
        /// <param name="result">System result type.</param>
        /// <param name="period">Desired results period.</param>
        /// <param name="combiner">Results combiner.</param>
        /// <returns></returns>
        public override double[] GetResultsData(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner)
        {
            // Plant-wide results and the per-boiler results both go through the multi-boiler path.
            // Per-boiler result types resolve to boiler 1 here, so they never add up all boilers.
            return GetResultsDataMultiBoiler(result, period, combiner, 1);
        }

        /// <summary>
        /// Gets the result data from the system.
        /// See description for a list of component result and mapping to column indexes.
        /// </summary>
        /// <param name="result">System result type.</param>
        /// <param name="period">Desired results period.</param>
        /// <param name="combiner">Results combiner.</param>
        /// <param name="boilerNo">The boiler number from 1 - multiplicity.</param>
        public double[] GetResultsDataMultiBoiler(SystemsResultType result, tpdResultsPeriod period, tpdCombinerType combiner, int boilerNo)
        {
            // Boiler numbers are 1-based. Zero or negative numbers would produce a column index
            // inside or below the first boiler's block, so they are rejected before any column is
            // worked out.
            if(boilerNo < 1)
                throw new ArgumentException("boilerNo must be an int bigger than 0.");
            // Reads Multiplicity from the COM object on every call, so a boiler number that was
            // valid before the multiplicity was lowered is rejected here. boilerNo equal to
            // Multiplicity is allowed.
            if (boilerNo > this.Multiplicity)
                throw new ArgumentException("boilerNo must be an int smaller than the multiplicity of the Multi Boiler.");

            int columnIndex;

            switch (result)
            {
                // Flow, pressure and temperature are shared by the whole plant item, so they
                // ignore boilerNo and use the base plant column mapping.
                case SystemsResultType.FlowRate:
                case SystemsResultType.Pressure:
                case SystemsResultType.Temperature:
                    columnIndex = this.GetPlantBaseColumnIndex(result);
                    break;
                case SystemsResultType.HeatingDemand:
                    // Each boiler owns a block of four result columns, starting at 4: demand,
                    // total consumption, primary consumption, ancillary load. Boiler 1 reads
                    // demand from column 4 and boiler 3 from 4 + 4 * 2 = 12.
                    columnIndex = 4 + (4 * (boilerNo - 1));
                    break;
                case SystemsResultType.TotalConsumption:
                    // Second column in the boiler's block, one past the demand column: boiler 2
                    // reads total consumption from 5 + 4 = 9.
                    columnIndex = 5 + (4 * (boilerNo - 1));
                    break;
                case SystemsResultType.PrimaryConsumption:
                    // Third column in the boiler's block: boiler 2 reads primary consumption from
                    // 6 + 4 = 10.
                    columnIndex = 6 + (4 * (boilerNo - 1));
                    break;
                case SystemsResultType.AncillaryLoad:
                    // Last column in the boiler's block. The next boiler's demand column follows
                    // straight after it: boiler 1 uses 7, boiler 2 starts at 8.
                    columnIndex = 7 + (4 * (boilerNo - 1));
                    break;
                // Only the result types listed in AvailableResults are mapped. Any other type
                // throws rather than reading an unrelated column.
                default:
                    throw new ArgumentException(
                        string.Format("{0} is not listed as a result for a {1}",
                            result.ToFullString(),
                            this.Type.ToFullString()));
            }

            return COMHelpers.GetResultsDataFromSystems(COMComponent, columnIndex, period, combiner);
        }

        #endregion

        #region Constructor

        /// <summary>
        /// Sets the COM object associated with the instance of this class.
        /// </summary>
        /// <param name="comComponent">TPD COM component.</param>
        public MultiBoiler(TPD.MultiBoiler comComponent) : base(SystemsComponentType.MultiBoiler, comComponent)
        {
        }

        #endregion
    }
}
