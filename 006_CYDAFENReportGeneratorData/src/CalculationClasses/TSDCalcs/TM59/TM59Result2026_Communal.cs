namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59
{
    /// <summary>
    /// Result payload for TM59:2026 Communal Area assessments (Criterion D).
    /// </summary>
    public class TM59Result2026_Communal : TM59ResultBase
    {
        /// <summary>
        /// Total number of occupied hours for the zone across the assessment period.
        /// </summary>
        public int SummerOccupiedHours { get; set; }

        /// <summary>
        /// Number of summer operational hours with an operative temperature above the communal threshold.
        /// </summary>
        public int CriterionD_ExceededHours { get; set; }

        /// <summary>
        /// Maximum allowable hours of exceedance calculated as 3% of summer occupied hours.
        /// </summary>
        public int CriterionD_LimitingHours { get; set; }

        /// <summary>
        /// True if the zone passed the 3% exceedance threshold check (Criterion D).
        /// </summary>
        public bool CriterionD_Passed => CriterionD_ExceededHours <= CriterionD_LimitingHours;

        /// <summary>
        /// Overall pass/fail status for Communal Areas (Pass = Criterion D).
        /// </summary>
        public bool HasPassed { get; set; }

    }
}
