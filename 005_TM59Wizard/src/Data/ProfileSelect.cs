namespace TM59Wizard.Data
{
    /// <summary>
    /// The TBD room's profile selection.
    /// </summary>
    public enum ProfileSelect
    {
        /// <summary>
        /// setProfile pairs Lighting and Ventilation with Schedule profiles, and Heating and
        /// Cooling with Thermostat profiles.
        /// </summary>
        Lighting, Ventilation, Heating, Cooling
    }
}
