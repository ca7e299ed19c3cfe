using System;
using System.Collections.Generic;
using CYDAFEN.Controls;
using TM59Wizard.Other;

namespace TM59Wizard.Data
{
    /// <summary>
    /// The weather database (*.twd) chosen on the options page, open for the wizard's run.
    /// </summary>
    public class HelperTWD
    {
        private TBD.WeatherDatabase twdDocument = new TBD.WeatherDatabase();

        /// <summary>
        /// The names of the database's weather years, in its order.
        /// </summary>
        public List<string> WeatherFileNames { get; } = new List<string>();

        /// <summary>
        /// Opens the database read-only and lists its weather years; throws when it cannot be opened.
        /// </summary>
        public HelperTWD(string filepath)
        {
            if (twdDocument.open(filepath) == 0)
            {
                throw new Exception(RM.FmtStr("HelperTWD_CouldNotOpen", filepath));
            }
            TBD.IWeatherYear weatherYear;
            for (int i = 0; (weatherYear = twdDocument.GetWeatherYear(i)) != null; i++)
            {
                WeatherFileNames.Add(weatherYear.name);
            }
        }

        /// <summary>
        /// The weather year of that name, as listed in WeatherFileNames.
        /// </summary>
        public TBD.IWeatherYear GetWeatherYear(string name)
        {
            return twdDocument.GetWeatherYear(WeatherFileNames.IndexOf(name));
        }

        /// <summary>
        /// Closes the database and releases it.
        /// </summary>
        public void Close()
        {
            twdDocument.close();
            FileAccess.ClearCOMObject(twdDocument);
        }
    }
}
