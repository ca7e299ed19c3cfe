/*
 * Input to CalculateDaylightStatistics: a list of daylight calculations, each naming a
 * WrLW_Calculation and the zones whose lux results should be read, with a base daylight factor per
 * zone.
 */
using System.Collections.Generic;
using TAS3D;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.Tas3DCalcs
{
    public class DaylightCalculationArgs
    {
        public List<Calculation> Calculations { get; set; } = new List<Calculation>();

        public class Calculation
        {
            public WrLW_Calculation Calc { get; set; }
            public string CalculationName { get; set; }
            public List<ZoneInfo> Zones { get; set; } = new List<ZoneInfo>();

            public class ZoneInfo
            {
                public Zone Zone { get; set; }
                public double BaseDF { get; set; }
            }
        }
    }
}
