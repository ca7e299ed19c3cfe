/*
 * One communal zone's row of overheating results: occupied summer hours, the hour limit, the
 * criterion d result, the peak temperature and the pass/fail status.
 */
namespace CYDAFEN.ReportGenerator.Data.Reports.Datasets.TSDDatasets
{
    public class ObjTM59Communal_2026
    {
        public string ZoneName { get; set; }
        public int SummerOccupiedHours { get; set; }
        public int MaxExceededHours { get; set; }
        public int Crit_d_result { get; set; }
        public double PeakOperativeTemp { get; set; }
        public int ZoneOrderInteger { get; set; }
        public bool IncorrectZoneSetup { get; set; }

        public int Day { get; set; }
        public bool HasPassed { get; set; }
        /// <summary>
        /// Text derived from HasPassed.
        /// </summary>
        public string HasPassedString => HelperMethods.StringHelpers.PassFailString(HasPassed);
    }
}
