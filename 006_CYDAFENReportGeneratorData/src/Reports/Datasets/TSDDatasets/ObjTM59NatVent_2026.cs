/*
 * One naturally ventilated zone's row of results: an ordering number, ceiling fan entry, occupied
 * summer hours, the hour limit, the criterion a and b results, bedroom/room-use details, the peak
 * temperature and the pass/fail status.
 */
namespace CYDAFEN.ReportGenerator.Data.Reports.Datasets.TSDDatasets
{
    public class ObjTM59NatVent_2026
    {
        public int Order { get; set; }
        public string ZoneName { get; set; }
        public string CeilingFans { get; set; }
        public int OccSummerHours { get; set; }
        public int MaxExceededHours { get; set; }
        public int Crit_a_result { get; set; }
        public int Crit_b_result { get; set; }
        public bool IsBedroom { get; set; }
        public string RoomUse { get; set; }
        public bool IncorrectZoneSetup { get; set; }
        public bool HasPassed { get; set; }
        /// <summary>
        /// Text derived from HasPassed.
        /// </summary>
        public string HasPassedString => HelperMethods.StringHelpers.PassFailString(HasPassed);
        public int Day { get; set; }
        public double PeakOperativeTemp { get; set; }
    }
}
