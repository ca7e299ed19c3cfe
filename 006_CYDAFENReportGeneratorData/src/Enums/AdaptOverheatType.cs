namespace CYDAFEN.ReportGenerator.Data.Enums
{

    /// <summary>
    /// The adaptive standard to carry out an assessment of overheating
    /// </summary>
    public enum AdaptOverheatType
    {
        /// <summary>
        /// The order here sets the underlying values. TM52 is 0 and PSBP is 3.
        /// </summary>
        TM52,
        TM59,
        BB101,
        PSBP
    }



}
