/*
 * Wraps a TPD dry cooler COM object so report code can read and write its design settings and
 * fetch its simulation results. Most properties pass values straight through to the base class's
 * COMComponent. A few convert on the way: flags that may come back as int, enum casts, and a
 * two-way mapping between tpdSizedVariable and DesignExternalDBSource. Profile and sized settings
 * are wrapped in a new ProfileData or SizedVariable on every read. GetResultsData turns a result
 * type into a column index and hands it, with the period and combiner, to
 * COMHelpers.GetResultsDataFromSystems. AvailableResults lists exactly the result types that
 * GetResultsData accepts.
 */
using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using RGEnums = CYDAFEN.ReportGenerator.Data.Enums;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public class DryCooler : PlantComponent
    {
        #region inherited properties
        /// <summary>
        /// A new list is built on every get, so a caller can change the returned list without
        /// affecting later calls. It holds the three shared plant results followed by six
        /// dry-cooler results, and these nine are the only cases GetResultsData handles without
        /// throwing.
        /// </summary>
        public override List<RGEnums.SystemsResultType> AvailableResults
        {
            get
            {
                var list = new List<RGEnums.SystemsResultType>();
                // COM defaults
                list.Add(RGEnums.SystemsResultType.FlowRate);
                list.Add(RGEnums.SystemsResultType.Pressure);
                list.Add(RGEnums.SystemsResultType.Temperature);

                // add specific
                list.Add(RGEnums.SystemsResultType.AirFlowRate);
                list.Add(RGEnums.SystemsResultType.HeatRejected);
                list.Add(RGEnums.SystemsResultType.TotalConsumption);
                list.Add(RGEnums.SystemsResultType.FanLoad);
                list.Add(RGEnums.SystemsResultType.AncillaryLoad);
                list.Add(RGEnums.SystemsResultType.WaterUse);
                return list;
            }
        }
        #endregion

        #region properties
        /// <summary>
        /// This and the other plain double properties read and write the COM value directly, with
        /// no range check or unit conversion in this class.
        /// </summary>
        public double DesignPressureDrop
        {
            get { return COMComponent.DesignPressureDrop; }
            set { COMComponent.DesignPressureDrop = value; }
        }

        public double Capacity
        {
            get { return COMComponent.Capacity; }
            set { COMComponent.Capacity = value; }
        }

        public double MinSetPDeltaTCooling
        {
            get { return COMComponent.MinSetPDeltaTCooling; }
            set { COMComponent.MinSetPDeltaTCooling = value; }
        }

        public double MinSetPDeltaTHeating
        {
            get { return COMComponent.MinSetPDeltaTHeating; }
            set { COMComponent.MinSetPDeltaTHeating = value; }
        }

        public TPD.tpdExchangerCalcMethod DryCoolerExchType
        {
            // The getter casts the raw COM value to the enum, while the setter assigns the enum to
            // the COM property unchanged.
            get { return (TPD.tpdExchangerCalcMethod)COMComponent.DryCoolerExchType; }
            set { COMComponent.DryCoolerExchType = value; }
        }

        public double HeatTransSurfArea
        {
            get { return COMComponent.HeatTransSurfArea; }
            set { COMComponent.HeatTransSurfArea = value; }
        }

        public double HeatTransCoeff
        {
            get { return COMComponent.HeatTransCoeff; }
            set { COMComponent.HeatTransCoeff = value; }
        }

        public TPD.tpdExchangerType ExchangerType
        {
            // Uses the same pattern as DryCoolerExchType: the getter casts the raw COM value and
            // the setter assigns the enum directly.
            get { return (TPD.tpdExchangerType)COMComponent.ExchangerType; }
            set { COMComponent.ExchangerType = value; }
        }

        public bool AllowHeating
        {
            get
            {
                var allowHeating = COMComponent.AllowHeating;
                // If the COM value comes back as an int, any non-zero value counts as true, so 1
                // or -1 gives true and 0 gives false. Any other value is returned as it is.
                if (allowHeating is int)
                    return allowHeating == 0 ? false : true;
                return allowHeating;
            }
            set { COMComponent.AllowHeating = value; }
        }

        public bool HasPreCooling
        {
            get
            {
                // Applies the same int-to-bool rule as AllowHeating, so a stored 0 reads as false.
                var hasPreCooling = COMComponent.HasPreCooling;
                if (hasPreCooling is int)
                    return hasPreCooling == 0 ? false : true;
                return hasPreCooling;
            }
            set { COMComponent.HasPreCooling = value; }
        }

        public bool VariableFans
        {
            get
            {
                // Applies the same int-to-bool rule as AllowHeating and HasPreCooling.
                var variableFans = COMComponent.VariableFans;
                if (variableFans is int)
                    return variableFans == 0 ? false : true;
                return variableFans;
            }
            set { COMComponent.VariableFans = value; }
        }

        public double MinAirFlowRate
        {
            get { return COMComponent.MinAirFlowRate; }
            set { COMComponent.MinAirFlowRate = value; }
        }

        public double MinAFRRatio
        {
            get { return COMComponent.MinAFRRatio; }
            set { COMComponent.MinAFRRatio = value; }
        }

        public double DesignExternalDB
        {
            get { return COMComponent.DesignExternalDB; }
            set { COMComponent.DesignExternalDB = value; }
        }

        public DesignExternalDBSource DesignExternalDBSource
        {
            get 
            {
                // Maps the COM values as follows: Value becomes Value, None becomes PeakExternal,
                // and Size becomes MaxOperating. Any other raw value throws
                // NotImplementedException, and the message names that value.
                var tpdDesignExternalXDBSource = (TPD.tpdSizedVariable)COMComponent.DesignExternalDBSource;
                switch (tpdDesignExternalXDBSource)
                {
                    case TPD.tpdSizedVariable.tpdSizedVariableValue:
                        return DesignExternalDBSource.Value;
                    case TPD.tpdSizedVariable.tpdSizedVariableNone:
                        return DesignExternalDBSource.PeakExternal;
                    case TPD.tpdSizedVariable.tpdSizedVariableSize:
                        return DesignExternalDBSource.MaxOperating;
                    default:
                        throw new NotImplementedException(string.Format("Enum {0} not accounted for.", tpdDesignExternalXDBSource));
                }
                
            }
            set 
            {
                TPD.tpdSizedVariable tpdDesignExternalXDBSource;
                // This is the exact inverse of the getter, so writing PeakExternal stores
                // tpdSizedVariableNone and reading it back gives PeakExternal again.
                switch (value)
                {
                    case DesignExternalDBSource.Value:
                        tpdDesignExternalXDBSource = TPD.tpdSizedVariable.tpdSizedVariableValue;
                        break;
                    case DesignExternalDBSource.PeakExternal:
                        tpdDesignExternalXDBSource = TPD.tpdSizedVariable.tpdSizedVariableNone;
                        break;
                    case DesignExternalDBSource.MaxOperating:
                        tpdDesignExternalXDBSource = TPD.tpdSizedVariable.tpdSizedVariableSize;
                        break;
                    default:
                        throw new NotImplementedException(string.Format("Enum {0} not accounted for.", value));
                }

                COMComponent.DesignExternalDBSource = tpdDesignExternalXDBSource;
                
            }
        }

        public double LimitingDB
        {
            get { return COMComponent.LimitingDB; }
            set { COMComponent.LimitingDB = value; }
        }

        public double DesignRange
        {
            get { return COMComponent.DesignRange; }
            set { COMComponent.DesignRange = value; }
        }

        public double DesignWaterFlowRate
        {
            get { return COMComponent.DesignWaterFlowRate; }
            set { COMComponent.DesignWaterFlowRate = value; }
        }

        public bool DesignWaterFlowSizingFromPump
        {
            // Returns true for every sizing type except tpdSizedVariableValue, including
            // tpdSizedVariableNone. Writing true always stores tpdSizedVariableSize, so a stored
            // None reads as true but is not preserved by a write of true.
            get { return (TPD.tpdSizedVariable)COMComponent.WaterFlowSizingType == TPD.tpdSizedVariable.tpdSizedVariableValue ? false : true; }
            set {
                if(value)
                    COMComponent.WaterFlowSizingType = TPD.tpdSizedVariable.tpdSizedVariableSize;
                else
                    COMComponent.WaterFlowSizingType = TPD.tpdSizedVariable.tpdSizedVariableValue;
            }
        }

        public ProfileData CoolingSetpoint
        {
            // Each read builds a fresh ProfileData around the COM object, and nothing is cached in
            // this class. The remaining ProfileData and SizedVariable getters work the same way
            // and have no setters here.
            get { return new ProfileData(COMComponent.CoolingSetpoint); }
        }

        /// <summary>
        /// The value is wrapped as a SizedVariable rather than a ProfileData. PreCoolWaterFlowCap
        /// below uses the same wrapper.
        /// </summary>
        public SizedVariable MaxFlowRate
        {
            get { return new SizedVariable(COMComponent.MaxFlowRate); }
        }

        public ProfileData FanSFP
        {
            get { return new ProfileData(COMComponent.FanSFP); }
        }

        public ProfileData Efficiency
        {
            get { return new ProfileData(COMComponent.Efficiency); }
        }

        public ProfileData HeatingSetpoint
        {
            get { return new ProfileData(COMComponent.HeatingSetpoint); }
        }

        public ProfileData PreCoolEffectiveness
        {
            get { return new ProfileData(COMComponent.PreCoolEffectiveness); }
        }

        public ProfileData AncillaryLoad
        {
            get { return new ProfileData(COMComponent.AncillaryLoad); }
        }

        public SizedVariable PreCoolWaterFlowCap
        {
            get { return new SizedVariable(COMComponent.PreCoolWaterFlowCap); }
        }
        #endregion

        #region methods
        public override double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            // use base class functionality for getting the column index for each base component result
            int baseItemIndex;
            // FlowRate, Pressure and Temperature get their column from the base class's
            // GetPlantBaseColumnIndex. The six dry-cooler results use the fixed columns 4 to 9, in
            // the same order that AvailableResults lists them. For example, HeatRejected selects
            // column 5, and WaterUse selects column 9.
            switch (result)
            {
                case RGEnums.SystemsResultType.FlowRate:
                    baseItemIndex = GetPlantBaseColumnIndex(result);
                    break;
                case RGEnums.SystemsResultType.Pressure:
                    baseItemIndex = GetPlantBaseColumnIndex(result);
                    break;
                case RGEnums.SystemsResultType.Temperature:
                    baseItemIndex = GetPlantBaseColumnIndex(result);
                    break;
                case RGEnums.SystemsResultType.AirFlowRate:
                    baseItemIndex = 4;
                    break;
                case RGEnums.SystemsResultType.HeatRejected:
                    baseItemIndex = 5;
                    break;
                case RGEnums.SystemsResultType.TotalConsumption:
                    baseItemIndex = 6;
                    break;
                case RGEnums.SystemsResultType.FanLoad:
                    baseItemIndex = 7;
                    break;
                case RGEnums.SystemsResultType.AncillaryLoad:
                    baseItemIndex = 8;
                    break;
                case RGEnums.SystemsResultType.WaterUse:
                    baseItemIndex = 9;
                    break;
                default:
                    // A result type outside the nine listed ones throws ArgumentException, with a
                    // message naming both the result and this component's Type.
                    throw new ArgumentException(result.ToFullString() + " is not listed as a result for a " + Type.ToFullString());
            }

            // The period and combiner arguments are passed through unchanged, and the chosen
            // column index is the only per-result input.
            return COMHelpers.GetResultsDataFromSystems(COMComponent, baseItemIndex, period, combiner);
        }
        #endregion

        #region constructor
        /// <summary>
        /// The constructor gives the base class the DryCooler type tag and the COM object. The base
        /// class exposes that object as COMComponent, which every property and GetResultsData use.
        /// </summary>
        public DryCooler(TPD.DryCooler comComponent)
            : base(SystemsComponentType.DryCooler, comComponent)
        {
        }
        #endregion
    }
}
