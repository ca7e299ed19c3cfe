using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using static CYDAFEN.ReportGenerator.Data.HelperMethods.COMHelpers;
using static CYDAFEN.ReportGenerator.Data.HelperMethods.EnumExtensions;
using static TPD.tpdCombinerType;
using static TPD.tpdResultsPeriod;
using static TPD.tpdSizedVariable;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    /// <summary>
    /// Every editable property reads and writes straight through to the COM component on each
    /// access, with no caching. A setter takes effect in the model at once, and a getter always
    /// reflects the model's current state.
    /// </summary>
    public class CoolingTower : PlantComponent
    {
        #region Overridden Methods
        #region Behavioural
        /// <summary>
        /// List of result types available for a cooling tower
        /// </summary>
        public override List<SystemsResultType> AvailableResults => new List<SystemsResultType>
        {
            SystemsResultType.FlowRate,
            SystemsResultType.Pressure,
            SystemsResultType.Temperature,
            SystemsResultType.Wetbulb,
            SystemsResultType.CoolingOutput,
            SystemsResultType.TotalConsumption,
            SystemsResultType.FanLoad,
            SystemsResultType.AncillaryLoad,
            SystemsResultType.WaterUse,
            SystemsResultType.AirFlowRate
        };
        #endregion
        #region Calculated
        /// <summary>
        /// Ouput results in the available results format
        /// </summary>
        public override double[] GetResultsData(SystemsResultType result, 
            TPD.tpdResultsPeriod period = tpdResultsPeriodAnnual, 
            TPD.tpdCombinerType combiner = tpdCombinerTypeSum)
        {
            // Indices 4 to 10 are fixed column positions in the systems results, so the order of
            // these cases must match the component's result columns. The first three share the
            // plant base columns. Any result not listed in AvailableResults falls to the throw, so
            // the two lists must be changed together.
            var systemResultIndex = result switch
            {
                SystemsResultType.FlowRate      => GetPlantBaseColumnIndex(result),
                SystemsResultType.Pressure      => GetPlantBaseColumnIndex(result),
                SystemsResultType.Temperature   => GetPlantBaseColumnIndex(result),
                SystemsResultType.Wetbulb       => 4,     //Wetbulb
                SystemsResultType.CoolingOutput => 5,     //Cooling output
                SystemsResultType.TotalConsumption => 6,  //Total energy use
                SystemsResultType.FanLoad         => 7,   //Fan Load
                SystemsResultType.AncillaryLoad => 8,     //Ancillary Load
                SystemsResultType.WaterUse      => 9,     //Water use
                SystemsResultType.AirFlowRate   => 10,    //Air Flow Rate
                _                               => throw new ArgumentException($"{result.ToFullString()} is not listed as a result for a {Type.ToFullString()}")
            };

            // The period and combiner are passed through unchanged. By default this gives a single
            // annual sum rather than per-step values.
            return COMHelpers.GetResultsDataFromSystems(COMComponent, systemResultIndex, period, combiner);
        }
        #endregion
        #region Editable
        #region Basic
        /// <summary>
        /// Design pressure drop for the cooling tower
        /// </summary>
        public double DesignPressureDrop
        {
            get => COMComponent.DesignPressureDrop;
            set => COMComponent.DesignPressureDrop = value;
        }
        /// <summary>
        /// Output cooling duty
        /// </summary>
        public double Capacity
        {
            get => COMComponent.Capacity;
            set => COMComponent.Capacity = value;
        }
        /// <summary>
        /// Minimum CoolTemp approach to wetbulb
        /// </summary>
        public double MinApproach
        {
            get => COMComponent.MinApproach;
            set => COMComponent.MinApproach = value;
        }
        /// <summary>
        /// Maximum heat rejection coefficient
        /// </summary>
        public double HeatTransCoeff
        {
            get => COMComponent.HeatTransCoeff;
            set => COMComponent.HeatTransCoeff = value;
        }
        /// <summary>
        /// Design approach to wetbulb
        /// </summary>
        public double DesignApproach
        {
            get => COMComponent.DesignApproach;
            set => COMComponent.DesignApproach = value;
        }
        /// <summary>
        /// Temperature rise through tower
        /// </summary>
        public double DesignRange
        {
            get => COMComponent.DesignRange;
            set => COMComponent.DesignRange = value;
        }
        /// <summary>
        /// Assume as a ratio of capacity (%)
        /// </summary>
        public double WaterDriftLoss
        {
            // This is a percentage of capacity, so 0.2 means 0.2% and not 20%.
            get => COMComponent.WaterDriftLoss;
            set => COMComponent.WaterDriftLoss = value;
        }
        /// <summary>
        /// Relative amount of dissolved solids taken out by bleed water (theoretical)
        /// </summary>
        public double BlowdownConcentrationRatio
        {
            get => COMComponent.BlowdownConcentrationRatio;
            set => COMComponent.BlowdownConcentrationRatio = value;
        }
        /// <summary>
        /// Toggles if the fans are constant speed or variable speed
        /// </summary>
        public bool VariableFans
        {
            get
            {
                var variable = COMComponent.VariableFans;
                // VariableFans can arrive as an int or as a bool, so an int is mapped to false
                // only when it is 0 and to true otherwise. Any other type makes the bool cast
                // throw an InvalidCastException.
                return variable is int ? (variable == 0 ? false : true) : (bool) variable;
            }
            set => COMComponent.VariableFans = value;
        }
        #endregion
        #region Advanced
        /// <summary>
        /// Wetbulb temperature used for system sizing
        /// </summary>
        public double DesignExternalWetbulb
        {
            get => COMComponent.DesignExternalWetbulb;
            set => COMComponent.DesignExternalWetbulb = value;
        }
        /// <summary>
        /// What source the design external wetbulb comes from
        /// </summary>
        public DesignExternalDBSource DesignExternalWetbulbSource
        {
            // The mapping is not by name: None stands for PeakExternal and Size for MaxOperating.
            // It must stay the exact inverse of the setter so that a value read and written back
            // is unchanged.
            get => ((TPD.tpdSizedVariable) COMComponent.DesignExternalWetbulbSource) switch {
                TPD.tpdSizedVariable.tpdSizedVariableValue => DesignExternalDBSource.Value,
                TPD.tpdSizedVariable.tpdSizedVariableNone => DesignExternalDBSource.PeakExternal,
                TPD.tpdSizedVariable.tpdSizedVariableSize => DesignExternalDBSource.MaxOperating,
                var variable => throw new NotImplementedException($"Enum {variable} not accounted for.")
            };

            set => COMComponent.DesignExternalWetbulbSource = value switch {
                DesignExternalDBSource.Value => TPD.tpdSizedVariable.tpdSizedVariableValue,
                DesignExternalDBSource.PeakExternal => TPD.tpdSizedVariable.tpdSizedVariableNone,
                DesignExternalDBSource.MaxOperating => TPD.tpdSizedVariable.tpdSizedVariableSize,
                _ => throw new NotImplementedException($"Enum {value} not accounted for.")
            };
        }
        /// <summary>
        /// Highest wetbulb temperature used in system operation 
        /// </summary>
        public double LimitingWetbulb
        {
            get => COMComponent.LimitingWetbulb;
            set => COMComponent.LimitingWetbulb = value;
        }
        /// <summary>
        /// Peak entering water flow rate to tower.
        ///
        /// This gets set to either a value by the user or a derived value use to the maximum operating water flow rate
        /// from the connected pumping group.
        /// </summary>
        public double DesignWaterFlowRate
        {
            get => COMComponent.DesignWaterFlowRate;
            set => COMComponent.DesignWaterFlowRate = value;
        }
        /// <summary>
        /// Controls how the tower sizing procedure obtains the peak water flow rate through the tower.
        /// </summary>
        public bool DesignWaterFlowSizingFromPump
        {
            // Only tpdSizedVariableValue reads as false; both Size and None read as true. Writing
            // false and reading it back gives false, but a component stored as None reads true,
            // and writing true then stores Size, not None.
            get => (TPD.tpdSizedVariable) COMComponent.WaterFlowSizingType is var sizingType && sizingType == TPD.tpdSizedVariable.tpdSizedVariableValue ? false : true;
            set
            {
                if (value)
                {
                    // Size makes the sizing procedure take the peak flow from the connected
                    // pumping group instead of from DesignWaterFlowRate.
                    COMComponent.WaterFlowSizingType = tpdSizedVariableSize;
                }
                else
                {
                    // Value makes the sizing procedure use DesignWaterFlowRate as entered.
                    COMComponent.WaterFlowSizingType = tpdSizedVariableValue;
                }
            }
        }
        /// <summary>
        /// Ratio of tower design fan load to design heat transfer rate.
        /// </summary>
        public double FanLoadRatio
        {
            get => COMComponent.FanLoadRatio;
            set => COMComponent.FanLoadRatio = value;
        }
        /// <summary>
        /// Ratio of air flow rate through the tower as a percentage of waterflow through the tower.
        /// </summary>
        public double AirWaterFlowRatio
        {
            get => COMComponent.AirWaterFlowRatio;
            set => COMComponent.AirWaterFlowRatio = value;
        }
        /// <summary>
        /// Minimum air flow rate expected when using a piece of equipment that uses variable speed fan control
        /// </summary>
        public double MinAirFlowRate
        {
            get => COMComponent.MinAirFlowRate;
            set => COMComponent.MinAirFlowRate = value;
        }
        /// <summary>
        /// Ratio of fan load to which the developed "lump" of system UA is compared or, in other words, the minimum
        /// fan load ratio for which each tower selection is valid.
        /// </summary>
        public double FanMode2Ratio
        {
            get => COMComponent.FanMode2Ratio;
            set => COMComponent.FanMode2Ratio = value;
        }
        /// <summary>
        /// Method for sizing the cooling tower fans
        /// </summary>
        public CoolingTowerFanSizingType FanSizingType
        {
            // Same non-obvious pairing as the wetbulb source: None means AirFlowWaterFlowRatio and
            // Size means FanLoadRatio. Keep it the inverse of the setter. A raw value outside the
            // three cases throws instead of being guessed.
            get => ((TPD.tpdSizedVariable) COMComponent.FanSizingType) switch
            {
                TPD.tpdSizedVariable.tpdSizedVariableValue => CoolingTowerFanSizingType.Value,
                TPD.tpdSizedVariable.tpdSizedVariableNone => CoolingTowerFanSizingType.AirFlowWaterFlowRatio,
                TPD.tpdSizedVariable.tpdSizedVariableSize => CoolingTowerFanSizingType.FanLoadRatio,
                var variable => throw new NotImplementedException($"Enum {variable} not accounted for.")
            };
            set => COMComponent.FanSizingType = value switch
            {
                CoolingTowerFanSizingType.Value => TPD.tpdSizedVariable.tpdSizedVariableValue,
                CoolingTowerFanSizingType.AirFlowWaterFlowRatio => TPD.tpdSizedVariable.tpdSizedVariableNone,
                CoolingTowerFanSizingType.FanLoadRatio => TPD.tpdSizedVariable.tpdSizedVariableSize,
                _ => throw new NotImplementedException($"Enum {value} not accounted for.")
            };
        }
        #endregion
        #region TAS
        /// <summary>
        /// TAS: Used in tower control
        /// </summary>
        public ProfileData Setpoint => new ProfileData(COMComponent.Setpoint);
        /// <summary>
        /// TAS: Used for results calculations to give results in energy units
        /// </summary>
        public ProfileData FanSFP => new ProfileData(COMComponent.FanSFP);
        /// <summary>
        /// TAS: Used as results
        /// </summary>
        public ProfileData MaxAirFlowRate => new ProfileData(COMComponent.MaxAirFlowRate);
        /// <summary>
        /// TAS: Not used
        /// </summary>
        public ProfileData AncillaryLoad => new ProfileData(COMComponent.AncillaryLoad);
        /// <summary>
        /// TAS: Not used
        /// </summary>
        public SizedVariable HeatTransSurfArea => new SizedVariable(COMComponent.HeatTransSurfArea);
        #endregion

        /// <summary>
        /// The component type is fixed to CoolingTower here. The base class uses it in error
        /// messages, such as the one in GetResultsData.
        /// </summary>
        public CoolingTower(TPD.CoolingTower comComponent) : base(SystemsComponentType.CoolingTower, comComponent) {}
        #endregion
        #endregion
    }
}
