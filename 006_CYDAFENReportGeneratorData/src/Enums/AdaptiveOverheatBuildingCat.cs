namespace CYDAFEN.ReportGenerator.Data.Enums
{

    /// <summary>
    /// Represents the 3 different building categories for adaptive comfort. Will map to certain temperature deviations in the calculations for these building categories
    /// </summary>
    public enum AdaptiveOverheatBuildingCat
    {
        /// <summary>
        /// The order sets the values 0 to 2.
        /// </summary>
        CategoryI,
        CategoryII,
        CategoryIII

    }
}
