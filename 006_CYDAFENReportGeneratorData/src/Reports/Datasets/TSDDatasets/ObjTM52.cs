/*
 * One zone's row of TM52 overheating results: occupied summer hours, the hour limit, the three
 * criterion results, the peak operative temperature and the pass flag. ObjTM59NatVent_2017
 * inherits these fields.
 */
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TSDCalc;

namespace CYDAFEN.ReportGenerator.Data.Reports.Datasets.TSDDatasets
{
    public class ObjTM52
    {
        public string ZoneName { get; set; }
        public int OccSummerHours { get; set; }
        public int MaxExceededHours { get; set; }
        public int C1Hours { get; set; }
        public int C2WeightedExceed { get; set; }
        public int C3HoursExceed { get; set; }
        public bool HasPassed { get; set; }

        public int ZoneOrderInteger { get; set; }

        public bool IncorrectZoneSetup { get; set; }

        /// <summary>
        /// Display text derived from HasPassed by the shared PassFailString helper.
        /// </summary>
        public string HasPassedString => StringHelpers.PassFailString(HasPassed);

        public int Day { get; set; }

        public double PeakOperativeTemp { get; set; }
    }
}
