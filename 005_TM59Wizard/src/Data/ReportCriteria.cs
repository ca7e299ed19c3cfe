namespace TM59Wizard.Data
{
    /// <summary>
    /// Criteron of all valid reports.
    /// </summary>
    public enum ReportCriteria
    {
        /// <summary>
        /// ZoneData.ReportCriteriaToString maps each of these values to display text.
        /// </summary>
        NatVent, MechVent, MechCooled, Communal
    }
}
