namespace TM59Wizard.Data
{
    /// <summary>
    /// Profile type - used so that the User Interface can present 'compatible' profiles and their VALUES
    /// </summary>
    public enum ProfileType
    {
        /// <summary>
        /// ZoneData.setProfile accepts only Thermostat and Schedule profiles.
        /// </summary>
        Occupancy, Equipment, Thermostat, Schedule
    }
}
