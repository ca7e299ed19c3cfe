// Stand-in for the simulation host's building-model library (TBD): the model's weather year.
// Its days are the weatherYear's <day> elements, read cyclically (one day stands for every day).
using System;
using System.Linq;
using System.Xml.Linq;
using Tas;

namespace TBD
{
    public class WeatherYear : IWeatherYear
    {
        readonly XElement E;
        internal WeatherYear(XElement e) { E = e; }
        public string name { get => E.S("name"); set => E.Set("name", value); }
        public string description { get => E.S("description"); set => E.Set("description", value); }
        public float latitude { get => E.F("latitude"); set => E.Set("latitude", value); }
        public float longitude { get => E.F("longitude"); set => E.Set("longitude", value); }
        public float timeZone { get => E.F("timeZone"); set => E.Set("timeZone", value); }
        public int year { get => E.I("year"); set => E.Set("year", value); }
        public float groundTemperature { get => E.F("groundTemperature"); set => E.Set("groundTemperature", value); }
        public float altitude { get => E.F("altitude"); set => E.Set("altitude", value); }

        /// <summary>Day 1-365 of the year.</summary>
        public WeatherDay weatherDays(int day)
        {
            var days = E.Elements("day").ToList();
            return day < 1 || day > 365 || days.Count == 0 ? null : new WeatherDay(days[(day - 1) % days.Count]);
        }

        /// <summary>
        /// Sets a whole year of one parameter (1 dry bulb, 2 humidity) from 24 values a day
        /// (24 values: every day alike).
        /// </summary>
        public void SetAnnualParameter(object vals, int param)
        {
            var values = ((Array)vals).Cast<object>().Select(Convert.ToSingle).ToArray();
            var attribute = param == 1 ? "dryBulb" : param == 2 ? "humidity" : throw new ArgumentOutOfRangeException(nameof(param));
            var days = E.Elements("day").ToList();
            int n = values.Length / 24;
            while (days.Count < n) { var d = new XElement(days.LastOrDefault() ?? new XElement("day")); E.Add(d); days.Add(d); }
            for (int i = 0; i < days.Count; i++)
                days[i].Set(attribute, XmlStore.Format(Enumerable.Range(0, 24).Select(h => XmlStore.At(values, i, h))));
        }
    }

    public class WeatherDay
    {
        readonly XElement E;
        internal WeatherDay(XElement e) { E = e; }
        /// <summary>Outside dry bulb (C) at hour 1-24.</summary>
        public float dryBulb(int hour) => XmlStore.At(E.Hours("dryBulb"), 0, hour - 1);
        /// <summary>Outside relative humidity (%) at hour 1-24.</summary>
        public float humidity(int hour) => XmlStore.At(E.Hours("humidity"), 0, hour - 1);
    }
}
