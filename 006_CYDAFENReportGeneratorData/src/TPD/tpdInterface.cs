namespace TPD
{
    /// <summary>
    /// What type of external conditions are used in a simulation.
    /// </summary>
    public enum tpdExternalConditionsSource {
        /// <summary>
        /// TSD weather data is used (default).
        /// This requires a TSD file.
        /// </summary>
        tpdExternalConditionTSDData,
        /// <summary>
        /// Temperatures, humidity, etc. are specified locally.
        /// These will be used as external conditions.
        /// </summary>
        tpdExternalConditionValues,
    }
    /// <summary>
    /// Fan control types
    /// </summary>
    public enum tpdFanControlType {
        /// <summary>
        /// &lt;i&gt;Constant flow and fixed fan speed&lt;/i&gt;.
        /// The supply air flow rate will not change during the simulation.
        /// </summary>
        tpdFanControlFixedSpeed,
        /// <summary>
        /// &lt;i&gt;Variable air flow and fixed fan speed&lt;/i&gt;.
        /// The supply air flow will change to satisfy the zone
        /// loads.
        /// </summary>
        tpdFanControlVariableSpeed,
        tpdFanControlTemperature,
    }
    /// <summary>
    /// Fan Coil Control Method.
    /// </summary>
    public enum tpdFancoilControlMethod {
        /// <summary>
        /// &lt;i&gt;Constant fan speed constant air flow&lt;/i&gt;.
        /// The primary air flow will not respond to zone loads. Zone
        /// load controlled by flow temperature. 
        /// </summary>
        tpdFancoilControlCAV,
        /// <summary>
        /// &lt;i&gt;Variable fan speed variable air flow&lt;/i&gt;.
        /// Both fan speed
        /// and primary fresh air flow rate are sized to the zone load. Zone
        /// load controlled by flow temperature.
        /// </summary>
        tpdFancoilControlVAV,
        /// <summary>
        /// &lt;i&gt;On off flow&lt;/i&gt;.
        /// Primary Air is varied by turning the unit on and off to satisfy the zone load
        /// </summary>
        tpdFancoilControlOnOff,
    }
    /// <summary>
    /// Flow Rate sources.
    /// </summary>
    public enum tpdFlowRateType {
        /// <summary>Not a valid flow rate.</summary>
        tpdFlowRateNone,
        /// <summary>Specify a value.</summary>
        tpdFlowRateValue,
        /// <summary>Use sum of all attached zones.</summary>
        tpdFlowRateAllAttachedZonesFlowRate,
        /// <summary>Use sum of all attached zones.</summary>
        tpdFlowRateAllAttachedZonesFreshAir,
        /// <summary>Use nearest attached zone.</summary>
        tpdFlowRateNearestZoneFlowRate,
        /// <summary>Use nearest attached zone.</summary>
        tpdFlowRateNearestZoneFreshAir,
        /// <summary>
        /// Use the sized flow (effective for autosized systems). Similar to
        /// nearest zone but fails if sized to zero (eg ventilation flow in summer).
        /// </summary>
        tpdFlowRateSized,
        /// <summary>
        /// Use the sized flow as a proportion of all attached zones.
        /// </summary>
        tpdFlowRateAllAttachedZonesSized,
        tpdFlowRate_FlowPerArea,
        tpdFlowRate_FlowPerAreaofZone,
        tpdFlowRate_FlowPerOccupant,
        tpdFlowRate_FlowPerTotalFloorArea,
        tpdFlowRate_Total,
    }
    /// <summary>
    /// Free cooling enhancements to built-up fans.
    /// </summary>
    public enum tpdFreeCoolingType {
        /// <summary>
        /// Not active.
        /// </summary>
        tpdFreeCoolingNone,
        /// <summary>
        /// On/off mode.
        /// The return dampers and recirculation heat exchanger are turned
        /// on and off to provide free cooling whenever it can.
        /// </summary>
        tpdFreeCoolingOnOff,
        /// <summary>
        /// Modulating mode.
        /// The return dampers and recirculation heat exchanger are
        /// modulated to reduce the use of active cooling
        /// as much as possible.
        /// </summary>
        tpdFreeCoolingVariable,
    }
    /// <summary>
    /// Type of data item to graph.
    /// </summary>
    public enum tpdGraphType {
        /// <summary>Graph demand and consumption.</summary>
        tpdGraphTypeDemandConsumption = 1,
        /// <summary>Graph load.</summary>
        tpdGraphTypeLoad = 2,
        /// <summary>Graph demand.</summary>
        tpdGraphTypeDemand = 3,
        /// <summary>Graph consumption.</summary>
        tpdGraphTypeConsumption = 4,
        /// <summary>Graph power generated (plant as a generator)</summary>
        tpdGraphTypeGenerated = 5,
        /// <summary>Graph Carbon emissionsby plant.</summary>
        tpdGraphTypeConCarbon = 6,
        /// <summary>Graph energy consumed by a plant.</summary>
        tpdGraphTypeConPlant = 7,
        /// <summary>Graph energy consumed by a fuel type.</summary>
        tpdGraphTypeConFuelType = 8,
        /// <summary>Graph fuel cost by a fuel type.</summary>
        tpdGraphTypeFuelTypeCost = 9,
        /// <summary>Graph hours a chiller is not meeting demnad.</summary>
        tpdGraphTypeUnmetHours = 10,
        /// <summary>Graph energy consumed time cop multiplier by a fuel type.</summary>
        tpdGraphTypeConPrimaryEnergy = 11,
    }
    /// <summary>
    /// Type of heat pump heating system.
    /// </summary>
    public enum tpdHeatPumpType {
        /// <summary>
        /// A single-split heat pump.
        /// Most heat pump refrigerant systems are &lt;i&gt;split units&lt;/i&gt; - they consist of
        /// one or more outdoor condenser units and one or more
        /// indoor evaporator units. &lt;i&gt;Single splits&lt;/i&gt; are the most common. They have
        /// one indoor unit and one outdoor unit. Each indoor unit will
        /// heat or cool a single zone.
        /// </summary>
        tpdHeatPumpSingleSplit,
        /// <summary>
        /// Multi-split heat pump system.
        /// &lt;i&gt;Multi-splits&lt;/i&gt; are systems in which one large condenser unit can provide
        /// heating or cooling for several smaller indoor fancoil units.
        /// </summary>
        tpdHeatPumpMultiSplit,
        /// <summary>Heat pump VRF system.</summary>
        tpdHeatPumpVRF,
        /// <summary>Heat pump VRF-BC (VRF with heat recovery) system.</summary>
        tpdHeatPumpVRFBC,
        /// <summary>Heat pump HVRF-BC (three pipe VRF with hgas bypass heat recovery) system.</summary>
        tpdHeatPumpHVRFBC,
    }
    /// <summary>
    /// Load distribution methods.
    /// </summary>
    public enum tpdLoadDistribution {
        /// <summary>
        /// None-Simple.
        /// The cooling load is allocated to the chillers in order of their
        /// first. The first chiller in the order has its part-load ratio
        /// calculated from the cooling load. If it can't meet the load the second
        /// is started, if necessary a third etc. 
        /// This basic technique allows you to specify an amount and a profile
        /// for the thermal energy generated and to match that profile to uneven
        /// cooling loads.
        /// </summary>
        tpdLoadDistributionNone,
        /// <summary>
        /// Sequential dumb even loading. A simple technique to increase the
        /// operating life of equipment by allocating the cooling load to
        /// the chillers in order of their maximum cooling capacity.
        /// the next largest chiller has its part-load ratio
        /// calculated from the cooling load and so on.
        /// </summary>
        tpdLoadDistributionEven,
        /// <summary>
        /// This option allows you to split the running hours in a simulation between
        /// the chillers. This allows equipment to be used uniformly each day and
        /// to allow uniform operation over the year.
        /// </summary>
        tpdLoadDistributionDaily,
    }
    /// <summary>
    /// Manufacturer indicator for icon display.
    /// </summary>
    public enum tpdManufacturerIcon {
        /// <summary>
        /// tpdManuNone is set to -1 so that it sits below every real manufacturer value; zero is
        /// taken by tpdManuTas. The later members continue counting up from 0, so tpdManuMitsubishi
        /// is 1 and tpdManuFrenger is 2. Adding a member in the middle would renumber every member
        /// after it.
        /// </summary>
        tpdManuNone = -1,
        /// <summary>
        /// This member is pinned to zero so the implicit numbering of the members after it does not
        /// depend on the -1 sentinel above.
        /// </summary>
        tpdManuTas = 0,
        tpdManuMitsubishi,
        tpdManuFrenger,
    }
    /// <summary>
    /// Optimiser Schedule Mode.
    /// </summary>
    public enum tpdOptimiserScheduleMode {
        /// <summary>
        /// Economiser available.
        /// The AHU uses 100% fresh air to provide cooling
        /// during periods when the external air is cool and free cooling is available.
        /// During periods when this is not the case the AHU uses the specified 
        /// minimum fresh air fraction. This option will tend to have extended fresh air operation.
        /// </summary>
        tpdOptimiserScheduleThrough,
        /// <summary>
        /// Full recirculation optimiser available.
        /// AHU uses just enough fresh air to maintain indoor air quality, the rest
        /// is recirculation. During periods when free cooling is available the
        /// specified heat exchanger is used to pre-cool the return air inside the AHU.
        /// This option will tend to have extended recirculation operation.
        /// </summary>
        tpdOptimiserScheduleRecirc,
        /// <summary>
        /// No Minimum Fresh Air Fraction in the Optimiser Parameter.
        /// </summary>
        tpdOptimiserScheduleNoMinimum,
    }
    /// <summary>
    /// Type of curve used for modifier.
    /// </summary>
    public enum tpdProfileDataCurveType {
        /// <summary>No-curve used</summary>
        tpdProfileDataCurveLinear,
        /// <summary>One variable is used to drive the modification profile</summary>
        tpdProfileDataCurveBiLinear,
        /// <summary>Two variable are used to drive the modification profile</summary>
        tpdProfileDataCurveTriLinear,
        /// <summary>One variable is used to drive the modification profile</summary>
        tpdProfileDataCurveQuadratic,
        /// <summary>Two variable are used to drive the modification profile</summary>
        tpdProfileDataCurveBiQuadratic,
        /// <summary>Three variable are used to drive the modification profile</summary>
        tpdProfileDataCurveTriQuadratic,
        /// <summary>One variable is used to drive the modification profile</summary>
        tpdProfileDataCurveCubic,
        /// <summary>Two variable are used to drive the modification profile</summary>
        tpdProfileDataCurveBiCubic,
    }
    /// <summary>
    /// How the profile data is modified against other system values.
    /// </summary>
    public enum tpdProfileDataModifierMultiplier {
        /// <summary>Data is multiplied by the modified.</summary>
        tpdProfileDataModifierMultiply,
        /// <summary>Data is divided by the modified.</summary>
        tpdProfileDataModifierDivide,
        /// <summary>Modified is equal to the modifier.</summary>
        tpdProfileDataModifierEqual,
        /// <summary>Modifier is added to the modified.</summary>
        tpdProfileDataModifierAdd,
    }
    /// <summary>
    /// Type of profile data driving modifier.
    /// </summary>
    public enum tpdProfileDataModifierType {
        /// <summary>Data is driven to a user specified once only value.</summary>
        tpdProfileDataModifierYearly,
        /// <summary>Data is driven by user specifed yearly values.</summary>
        tpdProfileDataModifierHourly,
        /// <summary>Data is driven by internal (system) schedules.</summary>
        tpdProfileDataModifierSchedule,
        /// <summary>Data is driven by user specified variables.</summary>
        tpdProfileDataModifierTable,
        /// <summary>Data is driven by user specified curves.</summary>
        tpdProfileDataModifierCurve,
        /// <summary>Data is driven by user specified lua scripts.</summary>
        tpdProfileDataModifierLua,
    }
    /// <summary>
    /// Type of internal and external data to be modifier by table (controlled) profile.
    /// </summary>
    public enum tpdProfileDataVariableType {
        /// <summary>External dry bulb temperature, in °C.</summary>
        tpdProfileDataVariableODB,
        /// <summary>External humidity ratio, in g/kg.</summary>
        tpdProfileDataVariableOHumRat,
        /// <summary>External relative humidity, in %rh.</summary>
        tpdProfileDataVariableORH,
        /// <summary>External wet bulb temperature, in °C.</summary>
        tpdProfileDataVariableOWB,
        /// <summary>External enthalpy, in kJ/kg.</summary>
        tpdProfileDataVariableOEnthalpy,
        /// <summary>External Pollutant level in ppm.</summary>
        tpdProfileDataVariableOPollutant,
        /// <summary>Internal dry bulb temperature, in °C.</summary>
        tpdProfileDataVariableEDB,
        /// <summary>Internal humidity ratio, in g/kg.</summary>
        tpdProfileDataVariableEHumRat,
        /// <summary>Internal relative humidity, in %rh.</summary>
        tpdProfileDataVariableERH,
        /// <summary>Internal wet bulb temperature, in °C.</summary>
        tpdProfileDataVariableEWB,
        /// <summary>Internal enthalpy, in kJ/kg.</summary>
        tpdProfileDataVariableEEnthalpy,
        /// <summary>Internal pollutant concentration in ppm.</summary>
        tpdProfileDataVariableEPollutant,
        /// <summary>Internal air flow.</summary>
        tpdProfileDataVariableEFlow,
        /// <summary>Internal dry bulb temperature, in °C.</summary>
        tpdProfileDataVariableEDB2,
        /// <summary>Internal humidity ratio, in g/kg.</summary>
        tpdProfileDataVariableEHumRat2,
        /// <summary>Internal relative humidity, in %rh.</summary>
        tpdProfileDataVariableERH2,
        /// <summary>Internal wet bulb temperature, in °C.</summary>
        tpdProfileDataVariableEWB2,
        /// <summary>Internal enthalpy, in kJ/kg.</summary>
        tpdProfileDataVariableEEnthalpy2,
        /// <summary>Internal pollutant concentration in ppm.</summary>
        tpdProfileDataVariableEPollutant2,
        /// <summary>Internal air flow.</summary>
        tpdProfileDataVariableEFlow2,
        /// <summary>Internal water temperature, in °C.</summary>
        tpdProfileDataVariableWTemp,
        /// <summary>Internal water flow.</summary>
        tpdProfileDataVariableWFlow,
        /// <summary>Internal water temperature, in °C.</summary>
        tpdProfileDataVariableWTemp2,
        /// <summary>Internal water flow.</summary>
        tpdProfileDataVariableWFlow2,
        /// <summary>Part load ratio of plant.</summary>
        tpdProfileDataVariablePartload,
        /// <summary>Total Zone sensible load.</summary>
        tpdProfileDataVariableDemand,
        /// <summary>Solar Irradiance.</summary>
        tpdProfileDataVariableIrradiance,
        /// <summary>Surface Area.</summary>
        tpdProfileDataVariableArea,
        /// <summary>Wind speed.</summary>
        tpdProfileDataVariableWindSpeed,
        /// <summary>Wind Direction.</summary>
        tpdProfileDataVariableWindDirection,
        /// <summary>Pipe Run Length.</summary>
        tpdProfileDataVariableRPipeLength,
        /// <summary>Return air plenum total average internal condition index.</summary>
        tpdProfileDataVariableTotalInternal,
        /// <summary>Difference in temperature of water connection.</summary>
        tpdProfileDataVariableDeltaT,
        /// <summary>Total Internal Capacity.</summary>
        tpdProfileDataVariableTotalIntCap,
        /// <summary>Water temperatiure for control.</summary>
        tpdProfileDataVariableWTemp3,
        /// <summary>Water flow for control.</summary>
        tpdProfileDataVariableWFlow3,
        /// <summary>Pipe length controlling water temperature.</summary>
        tpdProfileDataVariableWPipeLength,
        /// <summary>Part load ratio of chiller condenser.</summary>
        tpdProfileDataVariableHeatPartload,
        /// <summary>Part load ratio of chiller evaporator.</summary>
        tpdProfileDataVariableCoolPartload,
        /// <summary>Chiller control signal type.</summary>
        tpdProfileDataVariableControlSignal,
        /// <summary>Modify the cloud cover.</summary>
        tpdProfileDataVariableCloudCover,
        /// <summary>Diffuse radiation.</summary>
        tpdProfileDataVariableDiffuseRadiation,
        /// <summary>Global radiation.</summary>
        tpdProfileDataVariableGlobalRadiation,
        /// <summary>External water temperature.</summary>
        tpdProfileDataVariableOWaterTemp,
        /// <summary>Load (on a plant).</summary>
        tpdProfileDataVariableLoad,
        /// <summary>Output temperature of a plant.</summary>
        tpdProfileDataVariableOutputTemperature,
        /// <summary>Dew point temperature.</summary>
        tpdProfileDataVariableEDewPoint,
        /// <summary>Dew point temperature.</summary>
        tpdProfileDataVariableEDewPoint2,
        /// <summary>Maximum value in a profile data variable enum list.</summary>
        tpdProfileDataVariableLAST,
    }
    /// <summary>
    /// Periods of Time for Results.
    /// </summary>
    public enum tpdResultsPeriod {
        /// <summary>
        /// The period members are numbered implicitly from 0 in order of increasing length: hourly
        /// is 0, daily 1, weekly 2, monthly 3 and annual 4. Any code that compares or stores these
        /// as numbers depends on that order, so a new period must not be inserted between them.
        /// </summary>
        tpdResultsPeriodHourly,
        tpdResultsPeriodDaily,
        tpdResultsPeriodWeekly,
        tpdResultsPeriodMonthly,
        tpdResultsPeriodAnnual,
        tpdPeakDayEachMonth,
    }
    /// <summary>
    /// Describes the type of a schedule function - the method by which it is
    /// determined.
    /// Some schedules are static, with a profile for one day that is replicated
    /// for the simulation. Others are a function of something; the simulation
    /// data of another item. The time can also be an input.
    /// In other words you can make a schedule that depends on the load of
    /// another zone, or,  on many other things. Functions are built-in, or can
    /// be Lua scripts.
    /// </summary>
    public enum tpdScheduleFunctionType {
        /// <summary>A non-functional schedule that is still a schedule.</summary>
        tpdScheduleFunctionNone,
        /// <summary>Uses the load of the zone nearest to the schedule.</summary>
        tpdScheduleFunctionNearestZoneLoad,
        /// <summary>Sums the load of all attached zones</summary>
        tpdScheduleFunctionAllZonesLoad,
    }
    /// <summary>
    /// Type of schedule (the duration is from the parent).
    /// We do not have a daily schedule... as this would be part of a bigger one.
    /// </summary>
    public enum tpdScheduleType {
        /// <summary>Schedule is Off.</summary>
        tpdScheduleNone,
        /// <summary>Every day of the year has a different schedule.</summary>
        tpdScheduleYearly,
        /// <summary>Every hour of the year has a different schedule.</summary>
        tpdScheduleHourly,
        /// <summary>Schedule is driven by other simulation data, or, the time - eg a Lua script.</summary>
        tpdScheduleFunction,
    }
    /// <summary>
    /// Type of sensor present. Defined as bits which means it&apos;s possible to
    /// create a composite sensor which is capable of triggering calculation
    /// when different conditions are satisfied.
    /// </summary>
    public enum tpdSensorPresetType {
        /// <summary>Lower limit of a variable.</summary>
        tpdLowerLimit = 1,
        /// <summary>Upper limit of a variable.</summary>
        tpdUpperLimit = 2,
        /// <summary>Either limit of a patameter.</summary>
        tpdLowerAndUpperLimit = 3,
    }
    /// <summary>
    /// Type of sensor present.
    /// </summary>
    public enum tpdSensorType {
        /// <summary>Sensor reads temperature.</summary>
        tpdTempSensor = 1,
        /// <summary>Sensor reads humidity ratio.</summary>
        tpdHumRatSensor = 2,
        /// <summary>Sensor reads relative humidity.</summary>
        tpdRelHumSensor = 3,
        /// <summary>Sensor reads enthalpy.</summary>
        tpdEnthalpySensor = 4,
        /// <summary>Sensor reads flow.</summary>
        tpdFlowSensor = 5,
        /// <summary>Sensor reads pollutant level.</summary>
        tpdPollutantSensor = 6,
        /// <summary>Sensor reads pressure.</summary>
        tpdPressureSensor = 7,
        /// <summary>Sensor sends thermostat signal.</summary>
        tpdThermostatSensor = 8,
        /// <summary>Sensor sends humidistat signal.</summary>
        tpdHumidistatSensor = 9,
        /// <summary>Sensor reads load.</summary>
        tpdLoadSensor = 10,
        /// <summary>Sensor reads Wet-bulb temperature.</summary>
        tpdWetbulbSensor = 11,
        /// <summary>Sensor reads Water/Liquid flow.</summary>
        tpdMinFlowSensor = 12,
        /// <summary>Sensor reads partload.</summary>
        tpdPartLoadSensor = 13,
        /// <summary>Sensor reads demand.</summary>
        tpdDemandSensor = 14,
    }
    /// <summary>
    /// When a setpoint has upper and lower limits a new setpoint temperature can
    /// be taken from some external check to allow the internal condition to track
    /// another condition. Typically this is used to allow an internal condition
    /// to track the temperature of the external air to extend free-cooling periods.
    /// </summary>
    public enum tpdSetpointMethod {
        /// <summary>No setpoint changes.</summary>
        tpdSetpointNone,
        /// <summary>
        /// Turn On Setpoint Adjustment.
        /// This turns on the setpoint limit adjustment option.
        /// simply turn on and off the setpoint adjustment.
        /// </summary>
        tpdSetpointOn,
    }
    /// <summary>
    /// Data intervals calculated in the simulation.
    /// Fields are set in tpsSIMData_t struct is the file to OR to indicate what is output
    /// </summary>
    public enum tpdSimulationData {
        /// <summary>No Simulartion.</summary>
        tpdSimulationDataNone = 0,
        /// <summary>Zone load.</summary>
        tpdSimulationDataLoad = 1 << 0,
        /// <summary>Duct data.</summary>
        tpdSimulationDataDuct = 1 << 1,
        /// <summary>Control data.</summary>
        tpdSimulationDataCont = 1 << 2,
        /// <summary>Pipe Data.</summary>
        tpdSimulationDataPipe = 1 << 3,
        /// <summary>Other data.</summary>
        tpdSimulationDataOther = 1 << 4,
        /// <summary>Simulation Events Data.</summary>
        tpdSimulationDataSimEvents = 1 << 5,
        /// <summary>Default value.</summary>
        tpdSimulationDataDefault = tpdSimulationDataLoad | tpdSimulationDataDuct | tpdSimulationDataCont | tpdSimulationDataPipe | tpdSimulationDataSimEvents,
        /// <summary>All values.</summary>
        tpdSimulationDataAll = 0xff,
    }
    /// <summary>
    /// Determines how a secondary air flow rate will be used in the sizing process.
    /// </summary>
    public enum tpdSizeFlowMethod {
        /// <summary>A flow rate defined by value and units of m3/s per square metre.</summary>
        tpdSizeFlowPerMeterSquared,
        /// <summary>A flow rate defined by value and units of m3/s per cubic metre.</summary>
        tpdSizeFlowPerMeterCubed,
        /// <summary>A flow rate defined by Air changes per Hour.</summary>
        tpdSizeFlowACH,
        /// <summary>A flow rate defined by value and units of m3/s per person.</summary>
        tpdSizeFlowPeakPerson,
        /// <summary>A &lt;i&gt;peak&lt;/i&gt; internal condition, eg a humidistat setting.</summary>
        tpdSizeFlowPeakInternalCondition,
        /// <summary>A DeltaT on the sensible load.</summary>
        tpdSizeFlowDeltaT,
        /// <summary>A flow rate defined by value and units of m3/s per person and square metre.</summary>
        tpdSizeFlowPeakPersonAndArea,
        /// <summary>A flow rate defined by value and units of m3/s per person.</summary>
        tpdSizeFlowHourlyPerson,
        /// <summary>An either &lt;i&gt;peak&lt;/i&gt; or an array of internal condition, eg a humidistat setting.</summary>
        tpdSizeFlowHourlyInternalCondition,
        /// <summary>A flow rate defined by value and units of m3/s per person and square metre.</summary>
        tpdSizeFlowHourlyPersonAndArea,
        /// <summary>A flow rate defined by value and units of m3/s per person.</summary>
        tpdSizeFlowPeakVentilation,
        /// <summary>A flow rate defined by value and units of m3/s per person and square metre.</summary>
        tpdSizeFlowHourlyVentilation,
    }
    /// <summary>
    /// Sizing methods.
    /// </summary>
    public enum tpdSizeMethod {
        /// <summary>No sizing calculation is performed.</summary>
        tpdSizeMethodNormal,
        /// <summary>Attached terminal unit sizes against zone load.</summary>
        tpdSizeMethodAddLoadAllAttached,
        /// <summary>Terminal unit sizes against its zone load.</summary>
        tpdSizeMethodAddLoadLocal,
        /// <summary>Attached terminal unit sizes against heating load only.</summary>
        tpdSizeMethodAddLoadAllAttachedHeating,
        /// <summary>Attached terminal unit sizes against DHW load only.</summary>
        tpdSizeMethodAddLoadAllAttachedDHW,
        /// <summary>Attached terminal unit sizes against cooling load only.</summary>
        tpdSizeMethodAddLoadAllAttachedChiller,
        /// <summary>Terminal unit sizes for its design flow rate.</summary>
        tpdSizeMethodDesignFlow,
        /// <summary>Terminal unit sizes for its &lt;i&gt;sized&lt;/i&gt; flow rate.</summary>
        tpdSizeMethodSized,
    }
    /// <summary>
    /// Determines which beginning quantity is used to size a ZType.
    /// </summary>
    public enum tpdSizedVariable {
        /// <summary>No variable is sized.</summary>
        tpdSizedVariableNone,
        /// <summary>Direct value.</summary>
        tpdSizedVariableValue,
        /// <summary>Size is specified and sizing needed.</summary>
        tpdSizedVariableSize,
        /// <summary>Size is set and sizing not needed.</summary>
        tpdSizedVariableSizeDone,
        tpdSizedVariableextractoractiveheatingload,
        tpdSizedVariableRatio,
    }
    /// <summary>
    /// Surface classification types.
    /// </summary>
    public enum tpdSurfaceMarkSpec {
        /// <summary>
        /// These members are spaced as single bit values, 0, 2 and 4, so they can be tested with a
        /// mask. The value 1 is unused, and a new mark should take the next free bit rather than an
        /// adjacent integer.
        /// </summary>
        tpdSurfaceMarkNone = 0,
        /// <summary>
        /// A solar panel mark has the value 2 and a PV panel mark has the value 4, so a surface
        /// flagged as both would read as 6.
        /// </summary>
        tpdSurfaceMarkSolarPanel = 2,
        tpdSurfaceMarkPVPanel = 4,
    }
    /// <summary>
    /// Flags defining how many elements of the u_special array are used.
    /// </summary>
    public enum tpdSystemZoneFlags {
        /// <summary>Displacement ventilation flag.</summary>
        tpdSystemZoneFlagDisplacementVent = 1 << 0,
        /// <summary>Interzone flow flag.</summary>
        tpdSystemZoneFlagModelInterzoneFlow = 1 << 1,
        /// <summary>Interzone flow flag.</summary>
        tpdSystemZoneFlagModelVentFlow = 1 << 2,
    }
    /// <summary>
    /// Simulation data intervals calculated in the simulation
    /// </summary>
    public enum tpdTimeOfUseType {
        /// <summary>Direct value.</summary>
        tpdTimeOfUseValue = 1,
        /// <summary>Hourly modified value based on a schedule.</summary>
        tpdTimeOfUseHourly = 2,
        /// <summary>Yearly value.</summary>
        tpdTimeOfUseYearly = 3,
        /// <summary>Monthly value.</summary>
        tpdTimeOfUseMonthly = 4,
    }
    /// <summary>
    /// Allocation of the component to the zone, or system.
    /// </summary>
    public enum tpdZoneComponentPosition {
        /// <summary>Not part of the zone, or a system.</summary>
        tpdZoneComponentInZone,
        /// <summary>Component is a terminal unit on a system.</summary>
        tpdZoneComponentTerminalUnit,
        /// <summary>Component is a paralleltr terminal unit.</summary>
        tpdZoneComponentParallelTerminalUnit,
    }
}
