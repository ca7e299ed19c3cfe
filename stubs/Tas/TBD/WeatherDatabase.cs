// Stand-in for the simulation host's weather database (a .twd file the TM59 wizard opens): its
// weather years, each read from a <weatherYear> element of the plain XML file (stubs/README.md)
// in the same form as a building model's weather year.
using System.Xml.Linq;
using Tas;

namespace TBD
{
    public class WeatherDatabase
    {
        XDocument doc;

        /// <summary>-1 (true) when opened, 0 when the file is missing or not a weather database.</summary>
        public int open(string path)
        {
            doc = XmlStore.Load(path, "twd");
            return doc == null ? 0 : -1;
        }

        /// <summary>The index-th (from 0) weather year, or null past the last.</summary>
        public WeatherYear GetWeatherYear(int index) => doc?.Root.Nth("weatherYear", index).Wrap(x => new WeatherYear(x));

        public void close() { doc = null; }
    }
}
