using System;
using System.Runtime.InteropServices;
using TSD;

namespace CYDAFEN.ReportGenerator.Data.HelperMethods
{
    /// <summary>
    /// Class for handling conversions of units.
    /// </summary>
    public class TasUnitHelper
    {

        #region Private Member Variables

        // Instantiate a new tas unit object.
        private TasConv.TasUnit _tasUnit = new TasConv.TasUnit();

        #endregion

        /// <summary>
        /// Constructor for unit helper. Specify the unit type in the TasConv class.
        /// </summary>
        /// <param name="unit"></param>
        public TasUnitHelper(TasConv.UnitType unit)
        {
            // Init the tas unit object for the specific unit type provided.
            _tasUnit.Init(0, (int)unit);
        }

        #region Public Unit Conversion Methods

        /// <summary>
        /// Sets the metric value of the tasUnit, and returns the display value (imperial).
        /// </summary>
        /// <param name="metricValue"></param>
        /// <returns></returns>
        public double GetDisplayVal(double metricValue)
        {
            // Each call overwrites the shared unit object's value. One helper instance should not
            // convert from several threads at once.
            _tasUnit.SetSIVal(metricValue);
            return _tasUnit.GetDisplayVal();
        }

        /// <summary>
        /// Gets the unit string ready for display.
        /// </summary>
        /// <returns></returns>
        public string GetDisplayUnit()
        {
            // Returns the unit text for the unit type given at construction.
            return _tasUnit.GetUnitString();
        }

        /// <summary>
        /// Get the unit type for a given TSD parameter.
        /// </summary>
        /// <param name="param">TSD tsdZoneArray parameter</param>
        /// <returns>TasConv UnitType</returns>
        public static TasConv.UnitType GetUnitTypeForTSDZoneResult(tsdZoneArray param)
        {
            // Maps each TSD zone result to the unit type used for conversion. Any result not
            // listed throws, so adding a new result requires a case here.
            switch (param)
            {
                // Temperature
                case tsdZoneArray.tsdZONE_AIR_TEMP:
                case tsdZoneArray.tsdZONE_OP_TEMP:
                case tsdZoneArray.tsdAIR_TEMP_TO_VENT_SUPPLY_DIFF:
                    return TasConv.UnitType.typeTemperature;
                // Thermal Power
                case tsdZoneArray.tsdZONE_ACOUST_LVL_RECEIVER:
                case tsdZoneArray.tsdZONE_ACOUST_LVL_SOURCE:
                case tsdZoneArray.tsdZONE_ACOUST_LVL_TOTAL:
                case tsdZoneArray.tsdZONE_AUX_SENS:
                case tsdZoneArray.tsdZONE_CONV:
                case tsdZoneArray.tsdZONE_CONV_LOAD:
                case tsdZoneArray.tsdAUX_LOAD_GAIN_RESPONSE:
                case tsdZoneArray.tsdLOAD_GAIN_RESPONSE:
                case tsdZoneArray.tsdZONE_EXT_GAINS:
                case tsdZoneArray.tsdGAIN_RESPONSE:
                case tsdZoneArray.tsdCONV_GAIN_RESPONSE:
                case tsdZoneArray.tsdAUX_COOL_DEM:
                case tsdZoneArray.tsdAUX_HEAT_DEM:
                case tsdZoneArray.tsdCOOL_DEM:
                case tsdZoneArray.tsdHEAT_DEM:
                case tsdZoneArray.tsdZONELIGHTSSIMGAININWATTS:
                case tsdZoneArray.tsdZONEPEOPLESIMGAININWATTS:
                    return TasConv.UnitType.typeThermalPower;
                // Humidity Ratio
                case tsdZoneArray.tsdHIR:
                    return TasConv.UnitType.typeHumidityRatio;
                // Percentage
                case tsdZoneArray.tsdRHUM:
                    return TasConv.UnitType.typePercentage;
                // Pressure
                case tsdZoneArray.tsdPRESS:
                case tsdZoneArray.tsdPRESSGRADIENT:
                    return TasConv.UnitType.typePressure;
                // Pollutant Level
                case tsdZoneArray.tsdSURVIVING_MOTES:
                    return TasConv.UnitType.typePollutantLevel;
                // Air Flow Rate
                case tsdZoneArray.tsdAIR_FLOW:
                case tsdZoneArray.tsdAIR_FLOW_VENT_SYS:
                case tsdZoneArray.tsdAIR_FLOW_INFILT:
                case tsdZoneArray.tsdAIR_FLOW_RECIRC_SYS:
                case tsdZoneArray.tsdAIRFLOWTOSAMEAIRPATH:
                case tsdZoneArray.tsdFRESH_AIR_REQ_VENT_SYS:
                    return TasConv.UnitType.typeMassFlowRate;
                default:
                    throw new NotImplementedException("Method does not yet account for the parameter " + param.ToString());
            }
        }

        #endregion

    }
}
