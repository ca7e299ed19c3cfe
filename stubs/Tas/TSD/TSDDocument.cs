// Stand-in for the simulation host's results library (TSD): a results document as written by
// the TBD stand-in's simulate (or by hand, stubs/README.md). Each <result array="..."> holds an
// hourly array from firstDay on, read cyclically (24 values stand for every day); an array a
// zone, surface or building does not hold reads as zeros. Arrays come 1-based, as the host's do.
// Zones, zone groups and surfaces are numbered from 1.
using System;
using System.Linq;
using System.Xml.Linq;
using Tas;

namespace TSD
{
    public interface ITSD
    {
        ISimulationData SimulationData { get; }
    }

    public interface ISimulationData
    {
        string buildingPath { get; set; }
        int firstDay { get; }
        int lastDay { get; }
        BuildingData GetBuildingData();
        ZoneDataGroup GetZoneDataGroup(int index);
    }

    public interface IBuildingData
    {
        ZoneData GetZoneData(int index);
    }

    public class TSDDocument : ITSD
    {
        XDocument doc;
        string path;
        bool readOnly;

        public SimulationData SimulationData => doc?.Root.Wrap(x => new SimulationData(x));
        ISimulationData ITSD.SimulationData => SimulationData;

        /// <summary>False when the file is missing or not a results document.</summary>
        public bool open(string path) => Load(path, false);
        public bool openReadOnly(string path) => Load(path, true);

        bool Load(string file, bool asReadOnly)
        {
            doc = XmlStore.Load(file, "tsd");
            path = doc == null ? null : file; readOnly = asReadOnly;
            return doc != null;
        }

        public bool save()
        {
            if (doc == null || readOnly) return false;
            doc.Save(path);
            return true;
        }

        public void close() { doc = null; path = null; }
    }

    public class TSDDocumentClass : TSDDocument { }

    public class SimulationData : ISimulationData
    {
        readonly XElement E;
        internal SimulationData(XElement e) { E = e; }
        public string buildingPath { get => E.PathOf("buildingPath"); set => E.Set("buildingPath", value); }
        public int firstDay => E.I("firstDay");
        public int lastDay => E.I("lastDay");
        public BuildingData GetBuildingData() => E.Element("building")?.Wrap(x => new BuildingData(x, this)) ?? new BuildingData(new XElement("building"), this);
        public ZoneDataGroup GetZoneDataGroup(int index) => E.Nth("zoneGroup", index, 1).Wrap(x => new ZoneDataGroup(x, this));
        internal ZoneData Zone(int number) => E.Nth("zone", number, 1).Wrap(x => new ZoneData(x, this));

        /// <summary>The array of one day (1-365), 24 values, from the results of element e.</summary>
        internal Array Daily(XElement e, int day, int array, Type kind)
        {
            var hours = Hours(e, array, kind);
            return XmlStore.OneBased(Enumerable.Range(0, 24).Select(h => InRange(day) ? XmlStore.At(hours, day - firstDay, h) : 0).ToArray());
        }

        /// <summary>The whole year, 8760 values, zero outside the simulated days.</summary>
        internal Array Annual(XElement e, int array, Type kind)
        {
            var hours = Hours(e, array, kind);
            return XmlStore.OneBased(Enumerable.Range(0, 8760).Select(i => InRange(i / 24 + 1) ? XmlStore.At(hours, i / 24 + 1 - firstDay, i % 24) : 0).ToArray());
        }

        bool InRange(int day) => day >= firstDay && day <= lastDay;

        /// <summary>The values of the result whose array attribute is that number or a name of it in kind.</summary>
        static float[] Hours(XElement e, int array, Type kind) =>
            e.Elements("result").FirstOrDefault(r => Number(r.S("array"), kind) == array)?.Hours("values") ?? new float[24];

        static int Number(string array, Type kind) =>
            int.TryParse(array, out int n) ? n : Enum.IsDefined(kind, array) ? (int)Enum.Parse(kind, array) : 0;
    }

    public class BuildingData : IBuildingData
    {
        readonly XElement E; readonly SimulationData data;
        internal BuildingData(XElement e, SimulationData d) { E = e; data = d; }
        public int zoneCount => E.Parent?.Elements("zone").Count() ?? 0;
        public ZoneData GetZoneData(int index) => data.Zone(index);
        public object GetAnnualBuildingResult(int array) => data.Annual(E, array, typeof(tsdBuildingArray));
        public object GetDailyBuildingResult(int day, int array) => data.Daily(E, day, array, typeof(tsdBuildingArray));
    }

    public class ZoneDataGroup
    {
        readonly XElement E; readonly SimulationData data;
        internal ZoneDataGroup(XElement e, SimulationData d) { E = e; data = d; }
        public string name => E.S("name");
        public int zoneCount => E.S("zones").Split((char[])null, StringSplitOptions.RemoveEmptyEntries).Length;
        /// <summary>The index-th (from 1) of the zones whose numbers attribute zones lists.</summary>
        public ZoneData GetZoneData(int index)
        {
            var numbers = E.S("zones").Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
            return index < 1 || index > numbers.Length ? null : data.Zone(int.Parse(numbers[index - 1]));
        }
    }

    public class ZoneData
    {
        readonly XElement E; readonly SimulationData data;
        internal ZoneData(XElement e, SimulationData d) { E = e; data = d; }
        public string name { get => E.S("name"); set => E.Set("name", value); }
        public string zoneGUID { get => E.S("GUID"); set => E.Set("GUID", value); }
        public int zoneNumber => E.ElementsBeforeSelf("zone").Count() + 1;
        public float floorArea => E.F("floorArea");
        public float volume => E.F("volume");
        public object GetAnnualZoneResult(int array) => data.Annual(E, array, typeof(tsdZoneArray));
        public object GetDailyZoneResult(int day, int array) => data.Daily(E, day, array, typeof(tsdZoneArray));
        public SurfaceData GetSurfaceData(int index) => E.Nth("surface", index, 1).Wrap(x => new SurfaceData(x, data));
    }

    public class SurfaceData
    {
        readonly XElement E; readonly SimulationData data;
        internal SurfaceData(XElement e, SimulationData d) { E = e; data = d; }
        public int surfaceNumber => E.ElementsBeforeSelf("surface").Count() + 1;
        public float area => E.F("area");
        public string BEName => E.S("BEName");
        public int BEType => E.I("BEType");
        public object GetDailySurfaceResult(int day, int array) => data.Daily(E, day, array, typeof(tsdSurfaceArray));
    }
}
