namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
{
    /// <summary>
    /// One version of the overheating assessment. VersionLabel names that version.
    /// </summary>
    public interface ITM59AssessmentStrategy
    {
        string VersionLabel { get; }

        /// <summary>
        /// Derives the maximum acceptable temperatures from the base array, adjusted for the
        /// building category.
        /// </summary>
        double[] CalculateMaxAcceptableTempArray(double[] maxBaseAcceptTempArray, Enums.AdaptiveOverheatBuildingCat category);

        /// <summary>
        /// Run the complete assessment.
        /// Must be called once before HasPassed() is used.
        /// </summary>
        void Calculate(TM59ZoneObjContextBase context, double[] maxBaseAcceptTempArray, TM59AssessmentConfig config);

        /// <summary>
        /// Returns true if the room passes the assessment.
        /// Must be called after Calculate().
        /// </summary>
        bool HasPassed(TM59ZoneObjContextBase context);
    }
}
