// Stand-in for the simulation host's units library (TasConv, a COM library of the host).
// It does the real work: a value is held in SI and shown in the display unit of its UnitType,
// in the unit system that is set (SI, the only one the project asks for).
using System;
using System.Collections.Generic;
using System.Globalization;

namespace TasConv
{
    public enum WhichSystem { SI = 0 }

    public class TasUnit : ITasUnit
    {
        // display = SI * Factor + Offset. Energies are held in kWh; a large power in kW, as the
        // callers hand duties over in kW.
        internal struct Unit
        {
            public string Text; public double Factor; public double Offset;
            public Unit(string text, double factor = 1, double offset = 0) { Text = text; Factor = factor; Offset = offset; }
        }

        internal static readonly Dictionary<int, Unit> Units = new Dictionary<int, Unit>
        {
            { (int)UnitType.typeDimensionless, new Unit("") },
            { (int)UnitType.typeDistanceSmall, new Unit("mm", 1000) },
            { (int)UnitType.typeDistance, new Unit("m") },
            { (int)UnitType.typeDistanceLarge, new Unit("km", 0.001) },
            { (int)UnitType.typeTemperature, new Unit("°C") },
            { (int)UnitType.typeTemperatureRange, new Unit("K") },
            { (int)UnitType.typeSpeed, new Unit("m/s") },
            { (int)UnitType.typeWindSpeed, new Unit("m/s") },
            { (int)UnitType.typeMass, new Unit("kg") },
            { (int)UnitType.typeMassSmall, new Unit("g", 1000) },
            { (int)UnitType.typeElectricalPower, new Unit("W") },
            { (int)UnitType.typeElectricalPowerLarge, new Unit("kW") },
            { (int)UnitType.typeThermalPower, new Unit("W") },
            { (int)UnitType.typeThermalPowerLarge, new Unit("kW") },
            { (int)UnitType.typeElectricalEnergy, new Unit("kWh") },
            { (int)UnitType.typeThermalEnergy, new Unit("kWh") },
            { (int)UnitType.typeElectricalEnergyLarge, new Unit("MWh", 0.001) },
            { (int)UnitType.typeThermalEnergyLarge, new Unit("MWh", 0.001) },
            { (int)UnitType.typeElectricalPowerSurfaceDensity, new Unit("W/m²") },
            { (int)UnitType.typeThermalPowerSurfaceDensity, new Unit("W/m²") },
            { (int)UnitType.typeArea, new Unit("m²") },
            { (int)UnitType.typeVolume, new Unit("m³") },
            { (int)UnitType.typeVolumeSmall, new Unit("l", 1000) },
            { (int)UnitType.typeDensity, new Unit("kg/m³") },
            { (int)UnitType.typePressure, new Unit("Pa") },
            { (int)UnitType.typePressureLarge, new Unit("kPa", 0.001) },
            { (int)UnitType.typeIlluminance, new Unit("lux") },
            { (int)UnitType.typeHumidityRatio, new Unit("g/kg", 1000) },
            { (int)UnitType.typeConductance, new Unit("W/m²K") },
            { (int)UnitType.typeConductivity, new Unit("W/mK") },
            { (int)UnitType.typeSHC, new Unit("J/kgK") },
            { (int)UnitType.typeThermalConductance, new Unit("W/K") },
            { (int)UnitType.typeMassFlowRate, new Unit("kg/s") },
            { (int)UnitType.typeMassFlowRateSmall, new Unit("g/s", 1000) },
            { (int)UnitType.typeSFP, new Unit("W/(l/s)") },
            { (int)UnitType.typeVolumeFlowRate, new Unit("l/s", 1000) },
            { (int)UnitType.typeLiquidVolumeFlowRate, new Unit("l/s", 1000) },
            { (int)UnitType.typeConsumptionByArea, new Unit("kWh/m²") },
            { (int)UnitType.typeFraction, new Unit("") },
            { (int)UnitType.typePercentage, new Unit("%") },
            { (int)UnitType.typeAngle, new Unit("°") },
            { (int)UnitType.typePollutantLevel, new Unit("ppm") },
            { (int)UnitType.typeVentRate, new Unit("ach") },
            { (int)UnitType.typeSecondOrderConductance, new Unit("W/m²K²") },
            { (int)UnitType.typeLiquidVolumeFlowRatePerArea, new Unit("l/s/m²", 1000) },
            { (int)UnitType.typeFlowCapacity, new Unit("W/K") },
            { (int)UnitType.typeCost, new Unit("£") },
            { (int)UnitType.typeAreaCost, new Unit("£/m²") },
        };

        private double m_dSI;
        private int m_iType;
        private bool m_bLower, m_bUpper;
        private double m_dLower, m_dUpper;
        private string m_strName = "";

        internal static Unit UnitOf(int type) => Units.TryGetValue(type, out var u) ? u : new Unit("");

        public void Init(double siValue, int unitType) { m_dSI = siValue; m_iType = unitType; }
        public void Init(double siValue, UnitType unitType) => Init(siValue, (int)unitType);

        public UnitType GetUnitType() => (UnitType)m_iType;
        public double GetSIVal() => m_dSI;
        public int SetSIVal(double value) { m_dSI = value; return 1; }
        public double GetDisplayVal() { var u = UnitOf(m_iType); return m_dSI * u.Factor + u.Offset; }
        public int SetDisplayVal(double value) { var u = UnitOf(m_iType); m_dSI = (value - u.Offset) / u.Factor; return 1; }
        public string GetUnitString() => UnitOf(m_iType).Text;
        public string GetDisplayString() => (GetDisplayVal().ToString("G6", CultureInfo.CurrentCulture) + " " + GetUnitString()).Trim();

        /// <summary>Parses a display text (a trailing unit string is allowed); returns 0 when it is not a number.</summary>
        public int SetDisplayString(string text)
        {
            string s = (text ?? "").Trim();
            string unit = GetUnitString();
            if (unit.Length > 0 && s.EndsWith(unit)) s = s.Substring(0, s.Length - unit.Length).Trim();
            if (!double.TryParse(s, NumberStyles.Float, CultureInfo.CurrentCulture, out double d)) return 0;
            return SetDisplayVal(d);
        }

        public void SetValidator(int hasLower, double lower, int hasUpper, double upper, string name)
        {
            m_bLower = hasLower != 0; m_dLower = lower; m_bUpper = hasUpper != 0; m_dUpper = upper; m_strName = name ?? "";
        }

        /// <summary>0 when the SI value lies outside the validator's bounds, else 1. The Set methods return 1 when they store the value.</summary>
        public int Validate() => (m_bLower && m_dSI < m_dLower) || (m_bUpper && m_dSI > m_dUpper) ? 0 : 1;

        public string GetValidatorMessage()
        {
            var u = UnitOf(m_iType);
            string lo = m_bLower ? (m_dLower * u.Factor + u.Offset).ToString("G6") + " " + u.Text : "-";
            string hi = m_bUpper ? (m_dUpper * u.Factor + u.Offset).ToString("G6") + " " + u.Text : "-";
            return string.Format("{0} must lie between {1} and {2}.", m_strName, lo, hi).Trim();
        }
    }

    public class TasUnitClass : TasUnit { }
}
