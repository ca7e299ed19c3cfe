// Stand-in for the simulation host's 3D-model library (TAS3D): a 3D model document in the plain
// XML format of stubs/README.md: zone sets of zones, floors, building elements, windows, window
// groups, shades, daylight calculations (lux grids per zone) and climate-based daylight results.
// Zones, zone sets, floors, elements, windows, groups, shades, calculations and group children
// are numbered from 1; CBDM data and CBDM calculations from 0.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Tas;

namespace TAS3D
{
    public interface ITAS3D
    {
        ILW_Calculation GetDaylightCalculation(int index);
    }

    public class T3DDocument : ITAS3D
    {
        const int T3DExportComplete = 1074;
        XDocument doc;

        public string filePath { get; private set; }
        public Building Building => doc?.Root.Element("building").Wrap(x => new Building(x));

        /// <summary>False when the file is missing or not a 3D model.</summary>
        public bool Open(string path)
        {
            doc = XmlStore.Load(path, "t3d");
            if (doc == null || doc.Root.Element("building") == null) { doc = null; return false; }
            filePath = path;
            return true;
        }

        public void Close() { doc = null; filePath = null; }

        public WrLW_Calculation GetDaylightCalculation(int index) =>
            doc?.Root.Descendants("daylightCalculation").ElementAtOrDefault(index - 1).Wrap(x => new WrLW_Calculation(x, Building));
        ILW_Calculation ITAS3D.GetDaylightCalculation(int index) => GetDaylightCalculation(index);

        public ILW_GroupCalculation GetDaylightCalculationGroup(int index) =>
            doc?.Root.Elements("calculationGroup").ElementAtOrDefault(index - 1).Wrap(x => new WrLW_GroupCalculation(x, Building));

        public WrCBDM_Data GetCBDMData(int index) => doc?.Root.Nth("cbdm", index).Wrap(x => new WrCBDM_Data(x));

        /// <summary>The lux grid of the zone in the first daylight calculation that holds it, else an empty array.</summary>
        public Array GetLuxResults(Zone zone)
        {
            for (int i = 1; GetDaylightCalculation(i) != null; i++)
            {
                var lux = GetDaylightCalculation(i).GetLuxResults(zone);
                if (lux.Length > 0) return lux;
            }
            return new double[0, 4];
        }

        /// <summary>The daylight calculations read the grids held in the file, so there is nothing to prepare.</summary>
        public bool DaylightInitCalculation(int a, int b, int c, int d) => doc != null;

        /// <summary>
        /// Outer reflectance and transmittance, inner reflectance and transmittance of a building
        /// element, window or shade, side 0 or 1: its attribute spec0 / spec1 holds the four values;
        /// false if it has none. A building element type (a number) takes them from the building's
        /// elementType of that type, zeros if the file lists none.
        /// </summary>
        public bool DaylightGetMaterialSpec(DaylightMaterialType type, object item, int side, ref float reflectanceOuter, ref float transmittanceOuter, ref float reflectanceInner, ref float transmittanceInner)
        {
            var e = (item as Element)?.E ?? (item as window)?.E ?? (item as shade)?.E;
            if (type == DaylightMaterialType.tBuildEleType)
                e = doc.Root.Element("building").Elements("elementType").FirstOrDefault(x => x.I("type") == Convert.ToInt32(item)) ?? new XElement("elementType", new XAttribute("spec" + side, "0 0 0 0"));
            var v = e?.Hours("spec" + side);
            if (v == null || v.Length < 4) return false;
            reflectanceOuter = v[0]; transmittanceOuter = v[1]; reflectanceInner = v[2]; transmittanceInner = v[3];
            return true;
        }

        /// <summary>
        /// Writes a building model (TBD) holding the model's zones with their surfaces and the
        /// building elements (zone surface and buildingElement elements, in the building model's
        /// form); posts export-complete to hwnd.
        /// </summary>
        public bool ExportNew(ExportFormat format, int a, int b, ExportSurfaceMethod method, bool c, bool d, string path, int e, int f, int hwnd)
        {
            if (doc == null || format != ExportFormat.tTBD) return false;
            var building = doc.Root.Element("building");
            var zones = building.Descendants("zone").Select((z, i) => new XElement("zone",
                new XAttribute("name", z.S("name")), new XAttribute("GUID", z.S("GUID")), new XAttribute("number", i + 1),
                new XAttribute("floorArea", z.S("floorArea")), new XAttribute("volume", z.S("volume")), z.Elements("surface")));
            new XDocument(new XElement("tbd", new XElement("building",
                new XAttribute("name", building.S("name")), new XAttribute("path3DFile", Path.GetFullPath(filePath)), building.Elements("buildingElement"), zones))).Save(path);
            HostMessages.Post(hwnd, T3DExportComplete, 0, 0);
            return true;
        }
    }

    public class T3DDocumentClass : T3DDocument { }

    public interface IBuilding
    {
        Zone GetZone(int index);
        zoneSet GetZoneSet(int index);
    }

    public class Building : IBuilding
    {
        readonly XElement E;
        internal Building(XElement e) { E = e; }
        public Zone GetZone(int index) => E.Descendants("zone").ElementAtOrDefault(index - 1).Wrap(x => new Zone(x));
        public zoneSet GetZoneSet(int index) => E.Nth("zoneSet", index, 1).Wrap(x => new zoneSet(x));
        public Floor GetFloor(int index) => E.Nth("floor", index, 1).Wrap(x => new Floor(x));
        public Element GetElement(int index) => E.Nth("element", index, 1).Wrap(x => new Element(x));
        public window GetWindow(int index) => E.Nth("window", index, 1).Wrap(x => new window(x));
        public WindowGroup GetWindowGroup(int index) => E.Nth("windowGroup", index, 1).Wrap(x => new WindowGroup(x, this));
        public shade GetShade(int index) => E.Nth("shade", index, 1).Wrap(x => new shade(x));
        internal object FindChild(string name) =>
            (object)E.Elements("window").FirstOrDefault(x => x.S("name") == name).Wrap(x => new window(x))
            ?? E.Elements("windowGroup").FirstOrDefault(x => x.S("name") == name).Wrap(x => new WindowGroup(x, this));
    }

    public interface IZoneSet
    {
        Zone GetZone(int index);
    }

    public class zoneSet : IZoneSet
    {
        readonly XElement E;
        internal zoneSet(XElement e) { E = e; }
        public string name => E.S("name");
        public Zone GetZone(int index) => E.Nth("zone", index, 1).Wrap(x => new Zone(x));
    }

    public class Zone
    {
        internal readonly XElement E;
        internal Zone(XElement e) { E = e; }
        public string name => E.S("name");
        public string GUID => E.S("GUID");
        public float floorArea => E.F("floorArea");
        public bool isUsed => E.Attribute("isUsed") == null || E.I("isUsed") != 0;
        public zoneSet zoneSet => E.Parent.Name == "zoneSet" ? E.Parent.Wrap(x => new zoneSet(x)) : null;
    }

    public class Floor
    {
        readonly XElement E;
        internal Floor(XElement e) { E = e; }
        public string name => E.S("name");
        public float level => E.F("level");
    }

    public class Element
    {
        internal readonly XElement E;
        internal Element(XElement e) { E = e; }
        public string GUID => E.S("GUID");
    }

    public class shade
    {
        internal readonly XElement E;
        internal shade(XElement e) { E = e; }
        public string horizfinsGUID => E.S("horizfinsGUID");
        public string vertfinsGUID => E.S("vertfinsGUID");
    }

    public class window
    {
        internal readonly XElement E;
        internal window(XElement e) { E = e; }
        public string name => E.S("name");
        public string paneGUID => E.S("paneGUID");
        public string frameGUID => E.S("frameGUID");
        public float width => E.F("width");
        public float height => E.F("height");
        public float frameWidth => E.F("frameWidth");
        public bool transparent => E.I("transparent") != 0;
        public uint colour => (uint)E.I("colour");
        public int isUsed => E.Attribute("isUsed") == null ? 1 : E.I("isUsed");
        public int positionType => E.I("positionType");
    }

    public class WindowGroup
    {
        readonly XElement E; readonly Building building;
        internal WindowGroup(XElement e, Building b) { E = e; building = b; }
        public string name => E.S("name");
        public int isUsed => E.Attribute("isUsed") == null ? 1 : E.I("isUsed");

        /// <summary>The index-th (from 1) window or window group of the group, with its offset in the group.</summary>
        public object GetChild(int index, ref double xOffset, ref double yOffset, int unused)
        {
            var c = E.Nth("child", index, 1);
            if (c == null) return null;
            xOffset = c.F("x"); yOffset = c.F("y");
            return building.FindChild(c.S("name"));
        }
    }

    public interface ILW_Calculation
    {
        string name { get; }
        double groundlux { get; }
        Array GetLuxResults(Zone zone);
    }

    /// <summary>
    /// A daylight calculation: ground lux and, per zone, its grid points "x y z lux" separated
    /// by ';' (attribute points of a zoneResult naming the zone's GUID).
    /// </summary>
    public class WrLW_Calculation : ILW_Calculation
    {
        readonly XElement E; readonly Building building;
        internal WrLW_Calculation(XElement e, Building b) { E = e; building = b; }
        public string name => E.S("name");
        public double groundlux => E.F("groundlux");

        /// <summary>Rows of x, y, z, lux (a points x 4 array), empty if the zone has no grid here.</summary>
        public Array GetLuxResults(Zone zone) =>
            XmlStore.Grid(E.Elements("zoneResult").FirstOrDefault(r => r.S("zone") == zone?.GUID)?.S("points") ?? "", 4);

        /// <summary>The index-th (from 1) zone of zone set `set` that has a grid in this calculation.</summary>
        public Zone GetZoneInDaylightSet(int set, int index)
        {
            var guids = new HashSet<string>(E.Elements("zoneResult").Select(r => r.S("zone")));
            var zones = building.GetZoneSet(set);
            var inSet = new List<Zone>();
            for (int i = 1; zones?.GetZone(i) != null; i++)
                if (guids.Contains(zones.GetZone(i).GUID)) inSet.Add(zones.GetZone(i));
            return index < 1 || index > inSet.Count ? null : inSet[index - 1];
        }

        public void GetParameters(ref DaylightAccuracyType accuracy, ref int removeOutside, ref DaylightSkyType sky, ref DaylightSkyCloudiness cloudiness,
            ref DaylightSunSky sunSky, ref int day, ref int hour, ref int minutes, ref float gridSize, ref float areaMargin,
            ref float workingPlaneHeight, ref float gridAngle, ref int useGridAngle)
        {
            accuracy = (DaylightAccuracyType)E.I("accuracy"); removeOutside = E.I("removeOutside");
            sky = (DaylightSkyType)E.I("sky"); cloudiness = (DaylightSkyCloudiness)E.I("cloudiness"); sunSky = (DaylightSunSky)E.I("sunSky");
            day = E.I("day"); hour = E.I("hour"); minutes = E.I("minutes");
            gridSize = E.F("gridSize"); areaMargin = E.F("areaMargin"); workingPlaneHeight = E.F("workingPlaneHeight");
            gridAngle = E.F("gridAngle"); useGridAngle = E.I("useGridAngle");
        }
    }

    public interface ILW_GroupCalculation
    {
        string GetKeyword(string keyword);
    }

    /// <summary>A group of daylight calculations with keywords (keyword elements, name and value).</summary>
    public class WrLW_GroupCalculation : ILW_GroupCalculation
    {
        readonly XElement E; readonly Building building;
        internal WrLW_GroupCalculation(XElement e, Building b) { E = e; building = b; }
        public string Name => E.S("name");
        public string GetKeyword(string keyword) => E.Elements("keyword").FirstOrDefault(k => k.S("name") == keyword)?.S("value") ?? "";
        public WrLW_Calculation GetCalculation(int index) => E.Nth("daylightCalculation", index, 1).Wrap(x => new WrLW_Calculation(x, building));
    }

    public class WrCBDM_Data
    {
        readonly XElement E;
        internal WrCBDM_Data(XElement e) { E = e; }
        public WrCBDM_Calc GetCBDM_Calc(int index) => E.Nth("calc", index).Wrap(x => new WrCBDM_Calc(x));
    }

    /// <summary>A climate-based daylight calculation; per zone a grid of values, rows separated by ';'.</summary>
    public class WrCBDM_Calc
    {
        readonly XElement E;
        internal WrCBDM_Calc(XElement e) { E = e; }
        public string name => E.S("name");
        public string description => E.S("description");
        public string weatherFileName => E.S("weatherFileName");
        public DaylightAccuracyType accuracy => (DaylightAccuracyType)E.I("accuracy");
        public float gridSize => E.F("gridSize");
        public float areaMargin => E.F("areaMargin");
        public float workingPlaneHeight => E.F("workingPlaneHeight");
        public int targetLuxLevel => E.I("targetLuxLevel");
        public int acceptableLuxLevel => E.I("acceptableLuxLevel");
        public int excessiveLuxLevel => E.I("excessiveLuxLevel");

        /// <summary>The zone's grid (rows x columns), or null if the calculation has none for it.</summary>
        public double[,] GetCBDMResult(string zoneGuid)
        {
            var r = E.Elements("zoneResult").FirstOrDefault(x => x.S("zone") == zoneGuid);
            return r == null ? null : XmlStore.Grid(r.S("values"));
        }
    }
}
