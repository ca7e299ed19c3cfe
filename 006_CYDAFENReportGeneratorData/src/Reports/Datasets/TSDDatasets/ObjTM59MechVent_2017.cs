/*
 * One mechanically ventilated zone's row of results: room use, bedroom flag, occupied hours, hours
 * over 26, the hour limit, the peak temperature and the pass/fail status.
 */
namespace CYDAFEN.ReportGenerator.Data.Reports.Datasets.TSDDatasets
{
    public class ObjTM59MechVent_2017
    {
        public string ZoneName { get; set; }
        public bool HasPassed { get; set; }
        public string RoomUse { get; set; }
        
        public int MaxExceedHours { get; set; }
        public int TotalOccHours { get; set; }
        public int HoursOver26 { get; set; }
        public bool IncorrectZoneSetup { get; set; }
        public int ZoneOrderInteger { get; set; }
        public bool IsBedroom { get; set; }
        /// <summary>
        /// Text derived from HasPassed.
        /// </summary>
        public string HasPassedString => HelperMethods.StringHelpers.PassFailString(HasPassed);
        public int Day { get; set; }
        public double PeakOperativeTemp { get; set; }
    }
}
