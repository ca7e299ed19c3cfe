using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using TSD;

namespace CYDAFEN.Tests.Data
{
    /// <summary>Writes small host files in the stand-in's XML formats (stubs/README.md) for the data library's tests.</summary>
    static class TasFiles
    {
        public static string Dir()
        {
            var dir = Path.Combine(Path.GetTempPath(), "cydafen-data-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            return dir;
        }

        /// <summary>24 hourly values, hour h (0-23) given by f.</summary>
        public static string Day(Func<int, double> f) =>
            string.Join(" ", Enumerable.Range(0, 24).Select(h => f(h).ToString(CultureInfo.InvariantCulture)));

        /// <summary>A TSD zone of 10 m2 and 25 m3; each array is "name=values" (one value: that value every hour), or a surface.</summary>
        public static string Zone(string name, params string[] arrays) =>
            $"<zone name=\"{name}\" GUID=\"{Guid.NewGuid()}\" floorArea=\"10\" volume=\"25\">{Results(arrays)}</zone>";

        /// <summary>A TSD surface of 5 m2 of the named building element.</summary>
        public static string Surface(string element, int type, params string[] arrays) =>
            $"<surface area=\"5\" BEName=\"{element}\" BEType=\"{type}\">{Results(arrays)}</surface>";

        static string Results(string[] arrays) => string.Concat(arrays.Select(a => a.StartsWith("<") ? a : $"<result array=\"{a.Split('=')[0]}\" values=\"{Values(a.Split('=')[1])}\"/>"));

        static string Values(string v) => v.Contains(' ') ? v : Day(h => double.Parse(v, CultureInfo.InvariantCulture));

        /// <summary>
        /// Writes model.tbd (outside dry bulb `outside` every hour) and results.tsd (days firstDay-lastDay,
        /// building array 2 the same outside temperature plus `building`, the given zones) in a new folder; opens the TSD.
        /// </summary>
        public static TSDDocument Tsd(double outside, string zones, int firstDay = 1, int lastDay = 365, string building = "")
        {
            var dir = Dir();
            var t = Day(h => outside);
            File.WriteAllText(Path.Combine(dir, "model.tbd"),
                $"<tbd><building name=\"B\"><weatherYear name=\"Flat {outside}\"><day dryBulb=\"{t}\" humidity=\"{Day(h => 50)}\"/></weatherYear></building></tbd>");
            var path = Path.Combine(dir, "results.tsd");
            File.WriteAllText(path, $"<tsd buildingPath=\"model.tbd\" firstDay=\"{firstDay}\" lastDay=\"{lastDay}\">" +
                $"<building><result array=\"2\" values=\"{t}\"/>{Results(new[] { building }.Where(b => b != "").ToArray())}</building>{zones}</tsd>");
            var doc = new TSDDocument();
            doc.openReadOnly(path);
            return doc;
        }

        public static List<ZoneData> Zones(TSDDocument doc)
        {
            var list = new List<ZoneData>();
            for (ZoneData z; (z = doc.SimulationData.GetBuildingData().GetZoneData(list.Count + 1)) != null;) list.Add(z);
            return list;
        }
    }
}
