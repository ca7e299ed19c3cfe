/*
 * Output of CalculateDaylightStatistics, nested as calculations, then groups, then zones; each
 * zone keeps its per-point lux and daylight factor lists together with their average, minimum and
 * maximum.
 */
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.Tas3DCalcs
{
    public class DaylightCalculationResult
    {
        /// <summary>
        /// The list properties here have no initialiser, so they stay null until the producer
        /// assigns them.
        /// </summary>
        public List<CalculationResult> Calculations { get; set; }

        public class CalculationResult
        {
            public string CalculationName { get; set; }
            public List<GroupResult> Groups { get; set; }
        }

        public class GroupResult
        {
            public string GroupName { get; set; }
            public List<ZoneResult> Zones { get; set; }
        }

        public class ZoneResult
        {
            public string ZoneName { get; set; }
            public string ZoneGUID { get; set; }
            public List<double> LuxLevels { get; set; }
            /// <summary>
            /// Percentages, index-aligned with LuxLevels: entry i is LuxLevels[i] divided by the
            /// calculation's ground lux, times 100.
            /// </summary>
            public List<double> DaylightFactors { get; set; }
            public double AverageLux { get; set; }
            public double MinLux { get; set; }
            public double MaxLux { get; set; }
            public double AverageDaylightFactor { get; set; }
            public double MinDaylightFactor { get; set; }
            public double MaxDaylightFactor { get; set; }
        }
    }
}
