// Stand-in for the simulation host's building-model library (TBD, a COM library of the host):
// the building, its zones, constructions, calendar, schedules, internal conditions and weather
// year, each read from (and written to) its element of the plain XML file (stubs/README.md).
// Indexes as the callers use them: zones, schedules, zone groups, building elements, internal
// conditions and their day types from 0; calendar days, day types and weather days from 1.
using System;
using System.Linq;
using System.Xml.Linq;
using Tas;

namespace TBD
{
    public enum Profiles
    {
        InternalGain_Sensible = 1, InternalGain_Latent, OtherEquipmentGain_Sensible, OtherEquipmentGain_Latent,
        Ventilation, Infiltration, Pollution, UpperLimit, LowerLimit, HumidityUpperLimit, HumidityLowerLimit
    }

    /// <summary>The callers test exposed surfaces as 1 and link surfaces as 3; both spellings of each share it.</summary>
    public enum SurfaceType { tbdExposed = 1, surfExternal = 1, tbdLink = 3, surfLinkExternal = 3 }

    public interface IBuilding
    {
        buildingElement GetBuildingElement(int index);
    }

    public class Building : IBuilding
    {
        internal readonly XElement E;
        internal Building(XElement e) { E = e; }

        public string name => E.S("name");
        public string path3DFile => E.PathOf("path3DFile");

        public zone GetZone(int index) => E.Nth("zone", index).Wrap(x => new zone(x, this));
        public zone FindZone(string nameOrGuid) =>
            E.Elements("zone").FirstOrDefault(x => x.S("GUID") == nameOrGuid || x.S("name") == nameOrGuid).Wrap(x => new zone(x, this));
        public ZoneGroup GetZoneGroup(int index) => E.Nth("zoneGroup", index).Wrap(x => new ZoneGroup(x, this));
        public WeatherYear GetWeatherYear() => E.Element("weatherYear").Wrap(x => new WeatherYear(x));
        public Calendar GetCalendar() => E.Element("calendar").Wrap(x => new Calendar(x));
        public schedule GetSchedule(int index) => E.Nth("schedule", index).Wrap(x => new schedule(x));
        internal schedule FindSchedule(string scheduleName) =>
            E.Elements("schedule").FirstOrDefault(x => x.S("name") == scheduleName).Wrap(x => new schedule(x));

        public schedule AddSchedule()
        {
            var x = new XElement("schedule", new XAttribute("name", ""), new XAttribute("values", XmlStore.Format(new float[24])));
            var last = E.Elements("schedule").LastOrDefault();
            if (last != null) last.AddAfterSelf(x); else E.Add(x);
            return x.Wrap(s => new schedule(s));
        }

        public buildingElement GetBuildingElement(int index) => E.Nth("buildingElement", index).Wrap(x => new buildingElement(x, this));
        public buildingElement FindBuildingElement(string guidOrName) =>
            E.Elements("buildingElement").FirstOrDefault(x => x.S("GUID") == guidOrName || x.S("name") == guidOrName).Wrap(x => new buildingElement(x, this));
        internal Construction FindConstruction(string guidOrName) =>
            E.Elements("construction").FirstOrDefault(x => x.S("GUID") == guidOrName || x.S("name") == guidOrName).Wrap(x => new Construction(x));

        public GeneralDetails GetGeneralDetails() => E.Wrap(x => new GeneralDetails(x));

        /// <summary>The days the shading was calculated for (attribute shadeDays): 365 entries from 1, -1 after the last.</summary>
        public object GetShadeDays()
        {
            var days = E.Hours("shadeDays");
            var a = Array.CreateInstance(typeof(int), new[] { 365 }, new[] { 1 });
            for (int i = 0; i < 365; i++) a.SetValue(i < days.Length ? (int)days[i] : -1, i + 1);
            return a;
        }

        /// <summary>The 24 hourly sunlit proportions of a zone surface on a shading day (a shade element); zeros if the file holds none.</summary>
        public Array GetShadeProportion(int zoneNumber, int surfaceNumber, int day)
        {
            var x = E.Elements("shade").FirstOrDefault(s => s.I("zone") == zoneNumber && s.I("surface") == surfaceNumber && s.I("day") == day);
            return XmlStore.OneBased(x == null ? new float[24] : x.Hours("values"));
        }

        public SurfaceOutputSpec AddSurfaceOutputSpec()
        {
            var x = new XElement("surfaceOutputSpec", new XAttribute("name", "spec" + (E.Elements("surfaceOutputSpec").Count() + 1)));
            E.Add(x);
            return x.Wrap(s => new SurfaceOutputSpec(s));
        }
    }

    public class GeneralDetails
    {
        readonly XElement E;
        internal GeneralDetails(XElement e) { E = e; }
        public float externalPollutant => E.F("externalPollutant");
        public int numPreconDays { get => E.I("numPreconDays"); set => E.Set("numPreconDays", value); }
    }

    public class SurfaceOutputSpec
    {
        internal readonly XElement E;
        internal SurfaceOutputSpec(XElement e) { E = e; }
        public int conduction { get => E.I("conduction"); set => E.Set("conduction", value); }
    }

    public class zone
    {
        internal readonly XElement E; readonly Building building;
        internal zone(XElement e, Building b) { E = e; building = b; }
        public string name => E.S("name");
        public string GUID => E.S("GUID");
        public int number => E.I("number");
        public float floorArea => E.F("floorArea");
        public float volume => E.F("volume");
        public float facadeLength => E.F("facadeLength");
        public float daylightFactor => E.F("daylightFactor");
        public int external => E.I("external");
        public int output => E.Attribute("output") == null ? 1 : E.I("output");
        public float maxHeatingLoad => E.F("maxHeatingLoad");
        public float maxCoolingLoad => E.F("maxCoolingLoad");
        public InternalCondition GetIC(int index) => E.Nth("internalCondition", index).Wrap(x => new InternalCondition(x, building));
        public zoneSurface GetSurface(int index) => E.Nth("surface", index).Wrap(x => new zoneSurface(x, building));
    }

    /// <summary>A surface of a zone; a link surface names the zone (GUID) and surface number it links to.</summary>
    public class zoneSurface
    {
        readonly XElement E; readonly Building building;
        internal zoneSurface(XElement e, Building b) { E = e; building = b; }
        public int number => E.I("number");
        public SurfaceType type => (SurfaceType)Enum.Parse(typeof(SurfaceType), E.S("type"));
        public float area => E.F("area");
        public float altitude => E.F("altitude");
        public float altitudeRange => E.F("altitudeRange");
        public float inclination => E.F("inclination");
        public float orientation => E.F("orientation");
        public zone zone => E.Parent.Wrap(x => new zone(x, building));
        public buildingElement buildingElement => building.FindBuildingElement(E.S("buildingElement"));
        public zoneSurface linkSurface =>
            building.FindZone(E.S("linkZone"))?.E.Elements("surface").FirstOrDefault(x => x.I("number") == E.I("linkSurface")).Wrap(x => new zoneSurface(x, building));
        /// <summary>0 when the surface's inner side faces its zone.</summary>
        public int reversed => E.I("reversed");
        public float planHydraulicDiameter => E.F("planHydraulicDiameter");
        /// <summary>The index-th (from 0) room surface: its perimeter's face, points x y from 0.</summary>
        public RoomSurface GetRoomSurface(int index) => E.Nth("roomSurface", index).Wrap(x => new RoomSurface(x));
    }

    public class RoomSurface
    {
        readonly XElement E;
        internal RoomSurface(XElement e) { E = e; }
        public Perimeter GetPerimeter() => E.Element("perimeter").Wrap(x => new Perimeter(x));
    }

    public class Perimeter
    {
        readonly XElement E;
        internal Perimeter(XElement e) { E = e; }
        public Polygon GetFace() => E.Element("face").Wrap(x => new Polygon(x));
    }

    public class Polygon
    {
        readonly XElement E;
        internal Polygon(XElement e) { E = e; }
        public TasPoint GetPoint(int index) => E.Nth("point", index).Wrap(x => new TasPoint(x));
    }

    public class ZoneGroup
    {
        readonly XElement E; readonly Building building;
        internal ZoneGroup(XElement e, Building b) { E = e; building = b; }
        public string name => E.S("name");
        /// <summary>The index-th (from 0) of the zones named by GUID in attribute zones.</summary>
        public zone GetZone(int index)
        {
            var guids = E.S("zones").Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
            return index < 0 || index >= guids.Length ? null : building.FindZone(guids[index]);
        }
    }

    public class TasPoint
    {
        readonly XElement E;
        internal TasPoint(XElement e) { E = e; }
        public float x => E.F("x");
        public float y => E.F("y");
    }

    public class buildingElement
    {
        readonly XElement E; readonly Building building;
        internal buildingElement(XElement e, Building b) { E = e; building = b; }
        public string name => E.S("name");
        public bool ghost => E.I("ghost") != 0;
        public string GUID => E.S("GUID");
        /// <summary>The element's type number (12 glazing, as the report generator's BETypes).</summary>
        public int BEType => E.I("BEType");
        public Construction GetConstruction() => building.FindConstruction(E.S("construction"));
        /// <summary>The index-th (from 0) substitute element.</summary>
        public SubstituteElement GetSubstituteElement(int index) => E.Nth("substitute", index).Wrap(x => new SubstituteElement(x, building));
        public void AssignSurfaceOutputSpec(SurfaceOutputSpec spec) => E.Set("surfaceOutputSpec", spec.E.S("name"));
    }

    public class SubstituteElement
    {
        readonly XElement E; readonly Building building;
        internal SubstituteElement(XElement e, Building b) { E = e; building = b; }
        public Construction GetConstruction() => building.FindConstruction(E.S("construction"));
        /// <summary>The building element this one stands for (attribute element, a GUID or name).</summary>
        public buildingElement GetSubstituteElement => building.FindBuildingElement(E.S("element"));
    }

    public class Construction
    {
        readonly XElement E;
        internal Construction(XElement e) { E = e; }
        public string name => E.S("name");
        public string GUID => E.S("GUID");
        public float lightTransmittance => E.F("lightTransmittance");
        public ConstructionTypes type => E.S("type") == "transparent" ? ConstructionTypes.tcdTransparentConstruction : ConstructionTypes.tcdOpaqueConstruction;
        /// <summary>The U-values (W/m2K) of attribute uValue, 1-based.</summary>
        public Array GetUValue() => XmlStore.OneBased(E.Hours("uValue"));
        /// <summary>The glazing values of attribute glazingValues, 1-based.</summary>
        public Array GetGlazingValues => XmlStore.OneBased(E.Hours("glazingValues"));
        /// <summary>The index-th (from 1) material.</summary>
        public material materials(int index) => E.Nth("material", index, 1).Wrap(x => new material(x));
        /// <summary>Removes the index-th (from 1) material.</summary>
        public void RemoveMaterial(int index) => E.Nth("material", index, 1)?.Remove();
    }

    public class material
    {
        readonly XElement E;
        internal material(XElement e) { E = e; }
        public bool isBlind => E.I("isBlind") != 0;
        public int type => E.I("type");
    }

    public class Calendar
    {
        readonly XElement E;
        internal Calendar(XElement e) { E = e; }
        public string name => E.S("name");
        public int GetDayTypeCount => E.Elements("dayType").Count();
        public dayType dayTypes(int index) => E.Nth("dayType", index, 1).Wrap(x => new dayType(x));
        internal dayType FindDayType(string dayTypeName) =>
            E.Elements("dayType").FirstOrDefault(x => x.S("name") == dayTypeName).Wrap(x => new dayType(x));

        /// <summary>Day (from 1) of the year; attribute days names the day types of days 1, 2, ... read cyclically.</summary>
        public day days(int dayOfYear)
        {
            var names = E.S("days").Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
            return dayOfYear < 1 || dayOfYear > 365 || names.Length == 0 ? null : new day(FindDayType(names[(dayOfYear - 1) % names.Length]));
        }
    }

    public class day
    {
        internal day(dayType t) { dayType = t; }
        public dayType dayType { get; }
    }

    public class dayType
    {
        readonly XElement E;
        internal dayType(XElement e) { E = e; }
        public string name => E.S("name");
        public override string ToString() => name;
    }

    public class InternalCondition
    {
        readonly XElement E; readonly Building building;
        internal InternalCondition(XElement e, Building b) { E = e; building = b; }
        public string name => E.S("name");

        /// <summary>The index-th (from 0) of the day types named in attribute dayTypes.</summary>
        public dayType GetDayType(int index)
        {
            var names = E.S("dayTypes").Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
            return index < 0 || index >= names.Length ? null : building.GetCalendar().FindDayType(names[index]);
        }

        public InternalGain GetInternalGain() => E.Element("internalGain").Wrap(x => new InternalGain(x, building));
    }

    public class InternalGain
    {
        readonly XElement E; readonly Building building;
        internal InternalGain(XElement e, Building b) { E = e; building = b; }
        public int activityID => E.I("activityID");
        /// <summary>
        /// The gain's profile of that kind (a TBD.Profiles value). The host's gain holds one of every
        /// kind: one the file does not list is added as a value profile of 0.
        /// </summary>
        public profile GetProfile(int kind)
        {
            if (Element((Profiles)kind) == null) E.Add(new XElement("profile", new XAttribute("kind", (Profiles)kind)));
            return Element((Profiles)kind).Wrap(x => new profile(x, building));
        }

        /// <summary>
        /// The profile of that kind the file lists or that has been given a value, else null (the
        /// engine's rule reads these).
        /// </summary>
        internal profile Find(Profiles kind) =>
            Element(kind)?.Attributes().Count() > 1 ? Element(kind).Wrap(x => new profile(x, building)) : null;

        XElement Element(Profiles kind) => E.Elements("profile").FirstOrDefault(x => x.S("kind") == kind.ToString());
    }

    /// <summary>
    /// A profile of an internal gain: value x factor, hour by hour from its 24 hourly values
    /// (ticHourlyProfile), else switched by its schedule if it names one.
    /// </summary>
    public class profile : IProfile
    {
        readonly XElement E; readonly Building building;
        internal profile(XElement e, Building b) { E = e; building = b; }
        public float factor { get => E.Attribute("factor") == null ? 1 : E.F("factor"); set => E.Set("factor", value); }
        public float value { get => E.F("value"); set => E.Set("value", value); }
        public ProfileTypes type
        {
            get => E.Attribute("type") == null ? ProfileTypes.ticValueProfile : (ProfileTypes)Enum.Parse(typeof(ProfileTypes), E.S("type"));
            set => E.Set("type", value);
        }
        /// <summary>Hourly value of hour index (0-23).</summary>
        public float this[int index]
        {
            get => XmlStore.At(E.Hours("hourly"), 0, index);
            set
            {
                var h = E.Hours("hourly");
                if (h.Length < 24) h = new float[24];
                h[index] = value;
                E.Set("hourly", XmlStore.Format(h));
            }
        }
        public schedule schedule => building.FindSchedule(E.S("schedule"));

        /// <summary>The profile's value at hour (0-23).</summary>
        internal float At(int hour) =>
            type == ProfileTypes.ticHourlyProfile ? this[hour] * factor
            : value * factor * (schedule == null || schedule[hour + 1] != 0 ? 1 : 0);
    }

    public class schedule
    {
        readonly XElement E;
        internal schedule(XElement e) { E = e; }
        public string name { get => E.S("name"); set => E.Set("name", value); }
        public string description { get => E.S("description"); set => E.Set("description", value); }

        /// <summary>Value of hour 1-24 of the day (0 is read as hour 24).</summary>
        [System.Runtime.CompilerServices.IndexerName("values")]
        public float this[int hour]
        {
            get => XmlStore.At(E.Hours("values"), 0, (hour + 23) % 24);
            set
            {
                var h = E.Hours("values");
                if (h.Length < 24) h = new float[24];
                h[(hour + 23) % 24] = value;
                E.Set("values", XmlStore.Format(h));
            }
        }
    }
}
