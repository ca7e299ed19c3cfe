using System;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59
{
    /// <summary>
    /// Result payload for TM59:2017 Mechanical Ventilation assessments.
    /// </summary>
    public class TM59Result2017_MechVent : TM59ResultBase
    {
        /// <summary>
        /// Total number of occupied hours for the zone across the assessment period.
        /// </summary>
        public int TotalOccHours { get; set; }

        /// <summary>
        /// Total number of hours above 26°C during occupied hours.
        /// </summary>
        public int HoursOver26 { get; set; }

        /// <summary>
        /// Maximum allowable hours of exceedance calculated as 3% of occupied hours.
        /// </summary>
        public int MaxExceedHours => (int)Math.Floor(TotalOccHours * 0.03);

        /// <summary>
        /// True if the zone passed the 3% occupied threshold check (Criterion B).
        /// </summary>
        public bool CriterionB_Passed => HoursOver26 <= MaxExceedHours;

        /// <summary>
        /// Overall pass/fail status for Mechanical Ventilation (Pass = Criterion B).
        /// </summary>
        public bool HasPassed { get; set; }
    }
}
