/*
 * Gives each physical quantity a fixed integer code, so a value stored as a number maps back to
 * the same kind of unit. Codes are grouped in blocks of ten by category, and the later members are
 * aliases that reuse an existing code rather than adding new ones.
 */
namespace TasConv
{
    /// <summary>
    /// Basic Unit Types
    /// </summary>
    public enum UnitType {
        /// <summary>
        /// Zero is default(UnitType), so an unset field or array element reads as dimensionless.
        /// </summary>
        typeDimensionless = 0,

        /// <summary>
        /// The codes are explicit, so changing one changes what any stored number means; a new
        /// member needs a code not already taken.
        /// </summary>
        typeDistanceSmall = 11,
        typeDistance = 12,
        typeDistanceLarge = 13,

        typeTemperature = 21,
        typeTemperatureRange = 22,

        typeSpeed = 31, //i.e. Velocity
        typeWindSpeed = 32, //i.e. Velocity

        typeMass = 41,
        typeMassSmall = 42,

        typeElectricalPower = 51,
        typeElectricalPowerLarge = 52,
        typeThermalPower = 53,
        typeThermalPowerLarge = 54,

        typeElectricalEnergyLarge = 61,
        typeThermalEnergyLarge = 62,
        typeElectricalEnergy = 63,
        typeThermalEnergy = 64,

        typeElectricalPowerSurfaceDensity = 71,
        typeThermalPowerSurfaceDensity = 72,

        typeArea = 81,
        typeVolume = 82,
        typeVolumeSmall = 83,

        typeDensity = 91,
        typePressure = 92,
        /// <summary>
        /// Although listed with pressure, 152 falls in the 151–155 block between typeSFP and
        /// typeVolumeFlowRate, so that code is already taken there.
        /// </summary>
        typePressureLarge = 152,
        typeSurfaceDensity = 93,

        typeMetabolicRate = 101,
        typeDHWReq = 102,
        typeAirReq = 103,
        typeVentRate = 104,

        typeIlluminance = 111,
        typeLuminousEfficacy = 112,
        typeLightingEfficiency = 113,

        typePollutantGeneration = 121,
        typeHumidityRatio = 122,
        typeTemperatureDifferenceEfficiency = 123,

        typeConductance = 131,
        typeConductivity = 132,
        typeSHC = 133,
        typeSurfaceResistance = 134,
        typeSecondOrderConductance = 135,
        typeThermalConductance = 136,

        typeCondensation = 141,
        typeCondensationRate = 142,
        typeViscosity = 143,
        typeMassFlowRate = 144,
        typeMassFlowRateSmall = 145,

        typeSFP = 151,
        typeVolumeFlowRate = 153,
        typeConsumptionByArea = 154,
        typeLiquidVolumeFlowRate = 155,

        typeSpecificEnthalpy = 161,
        typeFanPerformance = 162,
        typeFlowCapacity = 163,
        typeFlowCapacityLarge = 164,
        typeFlowCapacityWaterLarge = 165,

        typeElectricalEnergyCost = 171,
        typeThermalEnergyCost = 172,
        typeAreaCost = 175,

        /// <summary>
        /// Source order does not matter: these take 173 and 174 even though typeAreaCost (175) is
        /// declared before them.
        /// </summary>
        typeElectricalEnergyMassRate = 173,
        typeThermalEnergyMassRate = 174,

        typeLiquidVolumeFlowRatePerArea = 176,

        typePressureTestFlowRate = 177,

        typeFraction = 201,
        typePercentage = 202,
        typeCloudCover = 203,

        typePollutantLevel = 211,

        typeVentValue = 212,
        typeMultiplier = 213,

        typeAngle = 221,

        typeLatitude = 231,
        typeLongitude = 232,
        typeTimeZone = 233,

        typeCost = 241,

        typeThermalConductancePerUnitLength = 242,

        /// <summary>
        /// Aliases share their target's value, so converting to a string or a switch cannot tell
        /// them apart, and a switch with both an alias and its target as case labels will not
        /// compile.
        /// </summary>
        typeLightPower = typeElectricalPower,
        typeLightPowerLarge = typeElectricalPowerLarge,
        typeHeatPower = typeThermalPower,
        typeHeatPowerLarge = typeThermalPowerLarge,

        typeLightEnergyLarge = typeElectricalEnergyLarge,
        typeHeatEnergyLarge = typeThermalEnergyLarge,
        typeLightPowerSurfaceDensity = typeElectricalPowerSurfaceDensity,
        typeHeatPowerSurfaceDensity = typeThermalPowerSurfaceDensity,

        /// <summary>
        /// Resolves to 152, the same code as typePressureLarge.
        /// </summary>
        typeCoilsResistance = typePressureLarge,
    }// UnitType;
    }// TasConv;
