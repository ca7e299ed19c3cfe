namespace TM59Wizard.Data
{
    /// <summary>
    /// The rooms TBD property selection (for report generation)
    /// </summary>
    public enum PropertySelect
    {
        /// <summary>
        /// Each value names one numeric zone property chosen for reporting.
        /// </summary>
        LightingLoad, Ventilation, Infiltration, PipeHeatLoss
    }
}
