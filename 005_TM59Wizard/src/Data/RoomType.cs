namespace TM59Wizard.Data
{
    /// <summary>
    /// The Room Type with reference to the corresponding lighting load.
    /// </summary>
    public enum RoomType
    {
        /// <summary>
        /// The order matters only if values are stored as integers. The string mapping in ZoneData
        /// is by name.
        /// </summary>
        Studio, OneBedAptLivingRoomKitchen, OneBedAptLivingRoom, OneBedAptKitchen, TwoBedAptLivingRoomKitchen, TwoBedAptLivingRoom, TwoBedAptKitchen, ThreeBedAptLivingRoomKitchen, ThreeBedAptLivingRoom, ThreeBedAptKitchen, SingleBedroom, DoubleBedroom, HomeOffice, Other,
    }

}
