/*
 * Holds a naturally ventilated zone's TM59 hour and day counts and derives pass flags by comparing
 * the exceeded counts with their limits.
 */
namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59
{
    public class TM59Result2026_NatVent : TM59ResultBase
    {
        public int TotalSummerOccupiedHours { get; set; }
        public int CriterionA_LimitingHours { get; set; }
        public int CriterionA_ExceededHours { get; set; }
        /// <summary>
        /// Equal counts pass: 3 exceeded hours against a limit of 3 is a pass.
        /// </summary>
        public bool CriterionA_Passed => CriterionA_ExceededHours <= CriterionA_LimitingHours;

        public int? BedroomNightOccupiedHours { get; set; }
        public int? CriterionB_LimitingDays { get; set; }
        public int? CriterionB_ExceededDays { get; set; }
        /// <summary>
        /// Non-bedrooms pass; for a bedroom, a null day count makes the lifted comparison false, so
        /// B fails.
        /// </summary>
        public bool? CriterionB_Passed
        {
            get
            {
                if (!IsBedroom) return true;
                return CriterionB_ExceededDays <= CriterionB_LimitingDays;
            }
        }

        public bool HasPassed => CriterionA_Passed && (CriterionB_Passed ?? true);
    }
}
