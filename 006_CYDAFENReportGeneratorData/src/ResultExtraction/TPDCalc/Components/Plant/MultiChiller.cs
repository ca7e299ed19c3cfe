using System;
using System.Collections.Generic;
using System.Linq;
using TPD;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.Enums;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    /// <summary>
    /// Details of a MultiChiller. Provides the setpoints as profile data, as well as the Multi chiller duty,
    /// capacity etc. Also manages the settings for all embeded plants.
    /// </summary>
    public class MultiChiller : PlantComponent 
    {
        /// <summary>
        /// Overrides the available results of the default plant component by adding 
        /// those result types which are specific to a chiller.
        /// </summary>
        public override List<SystemsResultType> AvailableResults
        {
            get
            {
                {
                    // A new list is built on every access, so callers may modify the returned list
                    // without affecting later calls. The order here does not match the column
                    // order used in GetResultsDataMultiChiller.
                    return new List<SystemsResultType>
                    {
                        SystemsResultType.FlowRate,
                        SystemsResultType.Pressure,
                        SystemsResultType.Temperature,
                        SystemsResultType.CoolingDemand,
                        SystemsResultType.TotalConsumption,
                        SystemsResultType.CompressorLoad,
                        SystemsResultType.FanLoad 
                    };
                }
            }

        }
  
        /// <summary>
        /// Profile data describing the operational instance for a given instance, service a given equipment load.
        /// </summary>
        public ProfileData Setpoint { get { return new ProfileData(COMComponent.Setpoint); } }

        /// <summary>
        /// Sized Variable specifying Multi Chiller Duty in Watts
        /// </summary>
        public SizedVariable Duty { get { return new SizedVariable(COMComponent.Duty); } }

        /// <summary>
        /// Design Change in Chilled Water Flow and Return Temperature
        /// </summary>
        public double DesignDeltaT { get { return COMComponent.DesignDeltaT; }  set { COMComponent.DesignDeltaT = value; } }

        /// <summary>
        /// Multi Chiller capacity in Watts
        /// </summary>
        public double Capacity { get { return COMComponent.Capacity; } set { COMComponent.Capacity = value; } }

        /// <summary>
        /// Design Pressure Drop across Circuit at Datumflow in Millibars
        /// </summary>
        public double DesignPressureDrop { get { return COMComponent.DesignPressureDrop; } set { COMComponent.DesignPressureDrop = value; } }

        /// <summary>
        /// Image and display string for Multi Chiller Sequence setting.
        /// </summary>
        public TPD.tpdBoilerSequence Sequence
        {
            // The COM property is exposed through dynamic access, so it is cast here to the boiler
            // sequence enum, which this component uses for chiller sequencing as well.
            get { return (TPD.tpdBoilerSequence)COMComponent.Sequence; }
            set { COMComponent.Sequence = value; }
        }

        /// <summary>
        /// ID of Multi Chiller Multiplicity Field. A number signifying the number of times the chiller should be included in calculations.
        /// </summary>
        public int Multiplicity { get { return COMComponent.Multiplicity; } set { COMComponent.Multiplicity = value; } }


        /// <summary>
        /// Is set to true when including losses in the global system sizing.Only used when using the
        /// Systems TBD -> TPD converter system sizing facility (i.e not for program heat values calculated directly by TPD).
        /// </summary>
        public bool LossesInSizing { get { return COMComponent.LossesInSizing; } set { COMComponent.LossesInSizing = value; } }


        /// <summary>Get the chiller efficiency setpoints for a specified number of operating chillers, up to the multiplicity of the multi chiller.</summary>
        public ProfileData GetChillerEfficiency(int noChillers)
        {
            // noChillers is passed straight to the COM object without range checking. The valid
            // range of 1 to Multiplicity is enforced only by the COM side.
            return new ProfileData(COMComponent.GetChillerEfficiency(noChillers));
        }

        /// <summary>Get the chiller condenser fan load setpoints for a specified number of operating chillers, up to the multiplicity of the multi chiller.</summary>
        public ProfileData GetChillerCondenserFanLoad(int noChillers)
        {
            // As with efficiency, a new ProfileData wraps the COM profile on every call, so
            // repeated calls do not share one wrapper.
            return new ProfileData(COMComponent.GetChillerCondenserFanLoad(noChillers));
        }

        /// <summary>Get the capacity fraction setpoints for a specified number of operating chillers, up to the multiplicity of the multi chiller.</summary>
        public double GetChillerPercentage(int noChillers)
        {
            // The value is the capacity fraction applied when noChillers chillers are operating.
            return COMComponent.GetChillerPercentage(noChillers);
        }

        /// <summary>Set the chiller capacity fraction setpoints for a specified number of operating chillers, up to the multiplicity of the multi chiller.</summary>
        public void SetChillerPercentage(int noChillers, double val)
        {
            // The write goes directly to the COM object. No validation of the fraction or the
            // chiller count happens here.
            COMComponent.SetChillerPercentage(noChillers, val);
        }

        /// <summary>Gets the Load/Flow Threshold Setpoint For Starting the next available chiller, for a specified number of operating chillers, up to the multiplicity of the multi chiller.</summary>
        public double GetChillerThreshold(int noChillers)
        {
            // This threshold decides when the chiller after noChillers starts. Because of that,
            // the entry for the highest count has no next chiller to start.
            return COMComponent.GetChillerThreshold(noChillers);
        }

        /// <summary>Sets the Load/Flow Threshold Setpoint For Starting the next available chiller, for a specified number of operating chillers, up to the multiplicity of the multi chiller.</summary>
        public void SetChillerThreshold(int noChillers, double val)
        {
            // The value is written straight through to the COM component, with no range checking
            // on this side.
            COMComponent.SetChillerThreshold(noChillers, val);
        }

        /// <summary>
        /// Gets the result data for a specified result type of the referenced system type.
        /// All components of the Systems theoretically have three results: 
        /// 1. Flow Rate
        /// 2. Temperature
        /// 3. Pressure
        /// However in practice, a large number of Systems types have different results, which are implemented as overrides to this 
        /// class. If no results exist for the given result type, then an exception is thrown.
        /// </summary>
        /// <param name="result">The result type</param>
        /// <param name="period">The TPD results period of the component to extract results from</param>
        /// <param name="combiner">If the component has more than one instance (i.e. the multiplicity function is > 1) then 
        /// this specifies how the results should be combined. If Multiple is chosen, all 8760 results from each instance are in the results array.
        /// If for example Maximum is chosen, the average of the maximum of each of the N instances is placed in the results array.
        /// </param>
        /// <returns>Results array for the results type from the given systems component data for the given results period.</returns>
        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            // The base-class signature has no chiller count, so results are always read for one
            // operating chiller. Use GetResultsDataMultiChiller for other counts.
            return GetResultsDataMultiChiller(result, period, combiner, 1);
        }

        /// <summary>
        /// Gets the result data for a specified result type of the referenced system type.
        /// All components of the Systems theoretically have three results: 
        /// 1. Flow Rate
        /// 2. Temperature
        /// 3. Pressure
        /// However in practice, a large number of Systems types have different results, which are implemented as overrides to this 
        /// class. If no results exist for the given result type, then an exception is thrown.
        /// </summary>
        /// <param name="result">The result type</param>
        /// <param name="period">The TPD results period of the component to extract results from</param>
        /// <param name="combiner">If the component has more than one instance (i.e. the multiplicity function is > 1) then 
        /// this specifies how the results should be combined. If Multiple is chosen, all 8760 results from each instance are in the results array.
        /// If for example Maximum is chosen, the average of the maximum of each of the N instances is placed in the results array.
        /// </param>
        /// <param name="chillerNo">Optional value specifying the number of operating chillers to extract results for. Must be between 1 and the 
        /// multiplicity of the Multi Chiller.
        /// </param>
        /// <returns>Results array for the results type from the given systems component data for the given results period.</returns>

        public double[] GetResultsDataMultiChiller(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner, int chillerNo)
        {

            // Zero or negative counts would produce a column index below the first per-chiller
            // block, landing on base or unrelated columns.
            if (chillerNo < 1)
            {
                throw new System.ArgumentException("chillerNo must be an int bigger than 0.");
            }
            // chillerNo equal to Multiplicity is accepted even though the message says smaller.
            // Anything above it would address a column block beyond those written for this plant.
            if (chillerNo > Multiplicity)
            {
                throw new System.ArgumentException("chillerNo must be an int smaller than the multiplicity of the Multi Chiller.");
            }

            //Determine resultsColIndex from SystemResult type
            int resultsColIndex = 0;
                switch (result)
                {
                    case SystemsResultType.FlowRate:
                    case SystemsResultType.Pressure:
                    case SystemsResultType.Temperature:
                        // Flow, pressure and temperature do not depend on chillerNo; they come
                        // from the shared base columns of the plant component.
                        resultsColIndex = GetPlantBaseColumnIndex(result);
                        break;
                    case SystemsResultType.CoolingDemand:
                        // Each operating chiller occupies four consecutive result columns starting
                        // at column 4: cooling demand, total consumption, compressor load, then
                        // fan load. Example: chillerNo 3 gives 4 + 4 * 2 = 10 for cooling demand,
                        // and 11, 12 and 13 for the other three.
                        resultsColIndex = 4 + (4 * (chillerNo - 1));
                        break;
                    case SystemsResultType.TotalConsumption:
                        // Offset 5 is the consumption column within the same four-column block
                        // used for cooling demand; the stride of 4 must stay in step with the
                        // other three cases.
                        resultsColIndex = 5 + (4 * (chillerNo - 1));
                        break;
                    case SystemsResultType.CompressorLoad:
                        // Offset 6 within the four-column block for the chosen chiller count.
                        // Example: chillerNo 1 reads column 6.
                        resultsColIndex = 6 + (4 * (chillerNo - 1));
                        break;
                    case SystemsResultType.FanLoad:
                        // Offset 7 is the last column of each block, so the next chiller count's
                        // block starts at the following column. Example: chillerNo 2 reads column
                        // 11, and its cooling demand sits at column 8.
                        resultsColIndex = 7 + (4 * (chillerNo - 1));
                        break;
                    default:
                        // Reached for any result type outside the seven listed in
                        // AvailableResults, so callers should check that list before asking.
                        throw new System.ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());
                }
                //Find results and return them.
                return COMHelpers.GetResultsDataFromSystems(this.COMComponent, resultsColIndex, period, combiner);

            
        }

        /// <summary>
        /// Constructor for MultiChiller, which is a PlantComponent of type SystemMultiChiller.
        /// </summary>
        /// <param name="comComponent">TPD COM COmponent</param>
        public MultiChiller(TPD.MultiChiller comComponent) : base(SystemsComponentType.MultiChiller, comComponent) { }
    }

}
