using System;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59
{
    /// <summary>
    /// Result payload for TM59:2017 Natural Ventilation assessments.
    /// </summary>
    public class TM59Result2017_NatVent : TM59ResultBase
    {
        /// <summary>
        /// Number of summer occupied hours exceeding the limit (Criterion A).
        /// </summary>
        public int C1_Result { get; set; }

        /// <summary>
        /// The allowable hours of exceedance for Criterion A (3% of summer occupied hours).
        /// </summary>
        public int C1_LimitingHours { get; set; }

        /// <summary>
        /// True if the zone passed the Criterion A check.
        /// </summary>
        public bool C1_Passed => C1_Result <= C1_LimitingHours;

        /// <summary>
        /// Number of night-time hours of bedroom occupancy.
        /// </summary>
        public int BedroomNightOccupancy { get; set; }

        /// <summary>
        /// Number of hours bedrooms exceeded the temperature limit during night occupancy.
        /// </summary>
        public int BedroomHoursOverLimitingValue { get; set; }

        /// <summary>
        /// Allowable overheat time in hours for bedroom night occupancy (1% of night occupied hours).
        /// </summary>
        public int BedroomLimitingHours => (int)Math.Floor(BedroomNightOccupancy * 0.01);

        /// <summary>
        /// True if the bedroom passed its specific night-time thermal overheating threshold.
        /// </summary>
        public bool BedroomCriterion_Passed => BedroomHoursOverLimitingValue <= BedroomLimitingHours;


        /// <summary>
        /// Overall pass/fail status for the Natural Ventilation zone based on the governing TM59 criterion.
        /// </summary>
        public bool HasPassed { get; set; }

        /// <summary>
        /// Optional: The specific day of the simulation carrying the peak bedroom exceedance risk.
        /// </summary>
        public int? Day { get; set; }

        /// <summary>
        /// Optional: The peak operative temperature recorded during the governing overheating event.
        /// </summary>
        public double? PeakOperativeTemp { get; set; }
    }
}
