/*
 * Holds per-version settings handed to a TM59 assessment; the abstract base is empty, so each
 * subclass repeats the building category, and the 2026 subclass adds a ceiling fan speed.
 */
using CYDAFEN.ReportGenerator.Data.Enums;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
{
    public abstract class TM59AssessmentConfig
    {
        
    }

    public class TM59AssessmentConfig2017 : TM59AssessmentConfig
    {
        public AdaptiveOverheatBuildingCat Category { get; set; }

        public TM59AssessmentConfig2017(AdaptiveOverheatBuildingCat category)
        {
            Category = category;
        }
    }

    public class TM59AssessmentConfig2026 : TM59AssessmentConfig
    {
        public AdaptiveOverheatBuildingCat Category { get; set; }
        /// <summary>
        /// Nullable; the constructor always overwrites this 0 default, so a null argument leaves it
        /// null.
        /// </summary>
        public float? CeilingFanSpeed { get; set; } = 0;

        public TM59AssessmentConfig2026(AdaptiveOverheatBuildingCat category, float? ceilingFanSpeed)
        {
            Category = category;
            CeilingFanSpeed = ceilingFanSpeed;
        }
    }
}
