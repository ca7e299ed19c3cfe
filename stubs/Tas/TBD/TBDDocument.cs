// Stand-in for the simulation host's building-model library (TBD): the document, and its
// simulate standing in for the host's simulation engine by one plain rule:
//
//   For each zone (not external, output on), each hour of each day from firstDay to lastDay:
//     Tout   = outside dry bulb of that hour (the model's weather year)
//     gains  = (InternalGain_Sensible + OtherEquipmentGain_Sensible)(hour) x floor area   [W]
//              from the first internal condition whose day types hold that day's calendar day type
//     H      = G x floor area + 0.33 x volume x Ventilation(hour)   [W/K],
//              G = 2 W/m2K fixed conductance per floor area, Ventilation in air changes an hour
//     T      = Tout + gains / H
//     T is held at or above the LowerLimit profile (heating load = shortfall x H) and
//     at or below the UpperLimit profile (cooling load likewise) where the condition has them.
//   Zone air, mean radiant and resultant temperature are all T; the zone's relative humidity is
//   the outside one; people present = occupant sensible gain / 75 W a person. Building arrays: 1 outside relative humidity, 2 outside dry bulb,
//   bldHeatLoss = sum over zones of H x (T - Tout). Sensible load = heating load - cooling load.
//   The model's zone groups are written with the numbers of their zones in the results.
//   Each zone's surfaces are written (area, element name and type); an exposed surface's IntFlux is
//   minus its share, by area among the zone's exposed surfaces, of G x floor area x (T - Tout).
//
// Progress goes to the window hwnd as message 1025 (TBD simulation) with WParam 0 at the start,
// 2 for each preconditioning day, 3 for each simulated day and 5 when done (LParam the day).
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using Tas;

namespace TBD
{
    public class TBDDocument
    {
        const float G = 2f, WattsPerPerson = 75f, AirHeatPerAch = 0.33f;
        const int TBDSimulationMessage = 1025;
        const int MsgStart = 0, MsgPrecondition = 2, MsgDay = 3, MsgDone = 5;

        XDocument doc;
        string path;
        bool readOnly;

        public Building Building => doc?.Root.Element("building").Wrap(x => new Building(x));

        /// <summary>-1 (true) when opened, 0 when the file is missing or not a model.</summary>
        public int open(string path) => Load(path, false);
        public int openReadOnly(string path) => Load(path, true);

        int Load(string file, bool asReadOnly)
        {
            doc = XmlStore.Load(file, "tbd");
            if (doc == null || doc.Root.Element("building") == null) { doc = null; return 0; }
            path = file; readOnly = asReadOnly;
            return -1;
        }

        public bool save()
        {
            if (doc == null || readOnly) return false;
            doc.Save(path);
            return true;
        }

        public void close() { doc = null; path = null; }

        /// <summary>Writes the results of days firstDay to lastDay to tsdPath (see the rule above).</summary>
        public int simulate(int firstDay, int lastDay, int unused3, int unused4, int unused5, int unused6, string tsdPath, int unused8, int hwnd)
        {
            var building = Building;
            var weather = building.GetWeatherYear();
            var calendar = building.GetCalendar();
            HostMessages.Post(hwnd, TBDSimulationMessage, MsgStart, firstDay);
            for (int d = 0; d < building.GetGeneralDetails().numPreconDays; d++) HostMessages.Post(hwnd, TBDSimulationMessage, MsgPrecondition, firstDay);

            int hours = (lastDay - firstDay + 1) * 24;
            var outside = new float[hours]; var humidity = new float[hours]; var heatLoss = new float[hours];
            for (int d = firstDay; d <= lastDay; d++)
                for (int h = 0; h < 24; h++)
                {
                    outside[(d - firstDay) * 24 + h] = weather.weatherDays(d).dryBulb(h + 1);
                    humidity[(d - firstDay) * 24 + h] = weather.weatherDays(d).humidity(h + 1);
                }

            var tsd = new XElement("tsd", new XAttribute("buildingPath", path), new XAttribute("firstDay", firstDay), new XAttribute("lastDay", lastDay));
            var zones = new List<(zone zone, Dictionary<string, float[]> arrays)>();
            for (int i = 0; building.GetZone(i) != null; i++)
            {
                var z = building.GetZone(i);
                if (z.external != 0 || z.output == 0) continue;
                zones.Add((z, new[] { "dryBulbTemp", "MRTTemp", "resultantTemp", "heatingLoad", "coolingLoad", "occupantSensibleGain", "equipmentSensibleGain", "relativeHumidity", "zonOccPeople", "SensibleLoad" }
                    .ToDictionary(a => a, a => new float[hours])));
            }

            for (int d = firstDay; d <= lastDay; d++)
            {
                var dayType = calendar?.days(d)?.dayType;
                foreach (var (z, arrays) in zones)
                {
                    var ic = InternalConditionOf(z, dayType);
                    var gain = ic?.GetInternalGain();
                    float area = z.floorArea;
                    var sensible = gain?.Find(Profiles.InternalGain_Sensible);
                    var other = gain?.Find(Profiles.OtherEquipmentGain_Sensible);
                    var ventilation = gain?.Find(Profiles.Ventilation);
                    var lower = gain?.Find(Profiles.LowerLimit);
                    var upper = gain?.Find(Profiles.UpperLimit);
                    for (int h = 0; h < 24; h++)
                    {
                        int k = (d - firstDay) * 24 + h;
                        float occupants = (sensible?.At(h) ?? 0) * area;
                        float equipment = (other?.At(h) ?? 0) * area;
                        float conductance = G * area + AirHeatPerAch * z.volume * (ventilation?.At(h) ?? 0);
                        float t = outside[k] + (occupants + equipment) / conductance;
                        if (lower != null && t < lower.At(h)) { arrays["heatingLoad"][k] = (lower.At(h) - t) * conductance; t = lower.At(h); }
                        if (upper != null && t > upper.At(h)) { arrays["coolingLoad"][k] = (t - upper.At(h)) * conductance; t = upper.At(h); }
                        arrays["dryBulbTemp"][k] = arrays["MRTTemp"][k] = arrays["resultantTemp"][k] = t;
                        arrays["occupantSensibleGain"][k] = occupants;
                        arrays["zonOccPeople"][k] = occupants / WattsPerPerson;
                        arrays["equipmentSensibleGain"][k] = equipment;
                        arrays["relativeHumidity"][k] = humidity[k];
                        arrays["SensibleLoad"][k] = arrays["heatingLoad"][k] - arrays["coolingLoad"][k];
                        heatLoss[k] += conductance * (t - outside[k]);
                    }
                }
                HostMessages.Post(hwnd, TBDSimulationMessage, MsgDay, d);
            }

            var buildingResults = new XElement("building",
                Result("1", humidity), Result("2", outside), Result("bldHeatLoss", heatLoss));
            tsd.Add(buildingResults);
            for (int i = 0; building.GetZoneGroup(i) != null; i++)
            {
                var group = building.GetZoneGroup(i);
                var numbers = new List<int>();
                for (int j = 0; group.GetZone(j) != null; j++)
                {
                    int n = zones.FindIndex(x => x.zone.GUID == group.GetZone(j).GUID) + 1;
                    if (n > 0) numbers.Add(n);
                }
                tsd.Add(new XElement("zoneGroup", new XAttribute("name", group.name), new XAttribute("zones", string.Join(" ", numbers))));
            }
            foreach (var (z, arrays) in zones)
                tsd.Add(new XElement("zone", new XAttribute("name", z.name), new XAttribute("GUID", z.GUID),
                    new XAttribute("floorArea", z.floorArea), new XAttribute("volume", z.volume),
                    arrays.Select(a => Result(a.Key, a.Value)), Surfaces(z, arrays["dryBulbTemp"], outside)));
            new XDocument(tsd).Save(tsdPath);
            HostMessages.Post(hwnd, TBDSimulationMessage, MsgDone, lastDay);
            return -1;
        }

        static IEnumerable<XElement> Surfaces(zone z, float[] t, float[] outside)
        {
            var surfaces = new List<zoneSurface>();
            for (int i = 0; z.GetSurface(i) != null; i++) surfaces.Add(z.GetSurface(i));
            float exposed = surfaces.Where(s => s.type == SurfaceType.tbdExposed).Sum(s => s.area);
            return surfaces.Select(s => new XElement("surface", new XAttribute("area", s.area),
                new XAttribute("BEName", s.buildingElement?.name ?? ""), new XAttribute("BEType", s.buildingElement?.BEType ?? 0),
                s.type == SurfaceType.tbdExposed ? Result("IntFlux", t.Select((tz, k) => -G * z.floorArea * (tz - outside[k]) * s.area / exposed).ToArray()) : null));
        }

        static XElement Result(string array, float[] values) =>
            new XElement("result", new XAttribute("array", array), new XAttribute("values", XmlStore.Format(XmlStore.Shortest(values))));

        static InternalCondition InternalConditionOf(zone z, dayType dayType)
        {
            for (int i = 0; z.GetIC(i) != null; i++)
            {
                var ic = z.GetIC(i);
                if (dayType == null) return ic;
                for (int j = 0; ic.GetDayType(j) != null; j++)
                    if (ic.GetDayType(j) == dayType) return ic;
            }
            return null;
        }
    }

    public class TBDDocumentClass : TBDDocument { }
}
