/*
 * One mechanically ventilated zone's row of results: room use and type, ceiling fan entry, the
 * hour limit, the criterion b and c results, total occupied hours, the peak temperature and the
 * pass/fail status.
 */
using System;

namespace CYDAFEN.ReportGenerator.Data.Reports.Datasets.TSDDatasets
{
    public class ObjTM59MechVent_2026
    {
        public string ZoneName { get; set; }
        public bool HasPassed { get; set; }
        public string RoomUse { get; set; }
        public string Type { get; set; }//mechanically ventilated room type
        public string CeilingFans { get; set; }
        public int MaxExceedHours { get; set; }
        public int Crit_c_result { get; set; }
        public int TotalSumOccHours { get; set; }
        public int Crit_b_result { get; set; }
        public bool IncorrectZoneSetup { get; set; }
        public int ZoneOrderInteger { get; set; }
        public bool IsBedroom { get; set; }
        /// <summary>
        /// Recomputed from HasPassed on each read.
        /// </summary>
        public string HasPassedString => HelperMethods.StringHelpers.PassFailString(HasPassed);
        public int Day { get; set; }
        public double PeakOperativeTemp { get; set; }
    }
}
