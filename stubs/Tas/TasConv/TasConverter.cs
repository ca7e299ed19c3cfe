// Stand-in for the simulation host's units library (TasConv): the unit interface, the converter
// and the older unit-kind enums. They work on the unit table of TasUnit.cs; the one unit system
// is SI, whose display units are those of that table.
namespace TasConv
{
    public interface ITasUnit
    {
        void Init(double siValue, UnitType unitType);
        double GetSIVal();
        int SetSIVal(double value);
        double GetDisplayVal();
        string GetUnitString();
    }

    /// <summary>Older unit kinds; each value is the code of its UnitType.</summary>
    public enum TASSIUnit { LENGTH = UnitType.typeDistance, AREA = UnitType.typeArea }

    public enum TasUnitType { tutArea = UnitType.typeArea, tutUValue = UnitType.typeConductance }

    public enum tscUnitType { tscTemp = UnitType.typeTemperature, tscLoad = UnitType.typeThermalPower, tscEnergy = UnitType.typeThermalEnergy }

    public class TasConverter
    {
        /// <summary>The unit system in use (SI).</summary>
        public WhichSystem GetGeneralSystem() => WhichSystem.SI;

        public WhichSystem GetUnitSystem(UnitType unitType) => WhichSystem.SI;

        /// <summary>The unit measure a unit type is shown in by a system (-1: the one in use); in SI it is the type's own display unit.</summary>
        public int GetUnitMeasure(int unitType, int system) => unitType;

        public string GetUnitString(int unitMeasure) => TasUnit.UnitOf(unitMeasure).Text;

        /// <summary>Converts a value of a unit type between SI (0) and the display unit (1).</summary>
        public float GetValueByValue(double value, int unitType, int from, int to)
        {
            var u = TasUnit.UnitOf(unitType);
            double si = from == 1 ? (value - u.Offset) / u.Factor : value;
            return (float)(to == 1 ? si * u.Factor + u.Offset : si);
        }
    }

    public class TasConverterClass : TasConverter { }
}
