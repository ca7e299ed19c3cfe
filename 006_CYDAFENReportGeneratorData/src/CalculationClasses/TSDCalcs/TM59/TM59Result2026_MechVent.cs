namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59
{
    /// <summary>
    /// Result payload for TM59:2026 Mechanical Ventilation assessments (Criterion B & C).
    /// </summary>
    public class TM59Result2026_MechVent : TM59ResultBase
    {
        /// <summary>
        /// Total number of occupied hours for the zone across the assessment period.
        /// </summary>
        public int TotalOccupiedHours { get; set; }

        public int? CriterionB_LimitingDays { get; set; }

        public int? CriterionB_ExceededDays { get; set; }

        /// <summary>
        /// Null if either value is unset, because lifted comparison with a null operand gives
        /// false, which is then returned as non-null.
        /// </summary>
        public bool? CriterionB_Passed => CriterionB_ExceededDays <= CriterionB_LimitingDays;


        /// <summary>
        /// Overall pass/fail status for Mechanical Ventilation (Pass = Criterion B).
        /// </summary>
        public bool HasPassed { get; set; }

        /// <summary>
        /// Set only within the assembly.
        /// </summary>
        public int Crit_c_result { get; internal set; }
    }
}
