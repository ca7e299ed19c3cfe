using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    /// <summary>
    /// Tariff profile stored through the base ControllerProfileData wrapper; the properties here
    /// are read and written through COMProfile.
    /// </summary>
    public class TariffProfileData : ControllerProfileData
    {
        /// <summary>
        /// The Description property is a string that contains any user entered text describing the profile.
        /// </summary>
        public string Description { get => COMProfile.Description; set => COMProfile.Description = value; }

        /// <summary>
        /// The FirstDay property defines the first day in the range of days on which to apply this profile.
        /// </summary>
        public int FirstDay
        {
            get { return COMProfile.FirstDay; }
            set
            {
                // Out of range days are rejected before they reach COM, so the stored value never
                // changes on invalid input. FirstDay and LastDay are not checked against each
                // other.
                if (TimePeriods.CheckValidDay(value))
                    COMProfile.FirstDay = value;
                else
                {
                    // The range stated in the message comes from TimePeriods.CheckValidDay.
                    throw new System.ArgumentException("FirstDay must be a int between 1 and 365");
                }
            }
        }

        /// <summary>
        /// The LastDay property defines the last day in the range of days on which to apply this profile.
        /// </summary>
        public int LastDay
        {
            get { return COMProfile.LastDay; }
            set
            {
                if (TimePeriods.CheckValidDay(value))
                    COMProfile.LastDay = value;
                else
                {
                    throw new System.ArgumentException("LastDay must be a int between 1 and 365");
                }
            }
        }
        public float MinDemand { get => COMProfile.MinDemand; set => COMProfile.MinDemand = value; }

        /// <summary>
        /// The double cast through object lets the tariff COM interface be passed as
        /// ControllerProfileData; it fails at run time if the object does not support that
        /// interface.
        /// </summary>
        public TariffProfileData(TPD.TariffProfileData profile) : base((TPD.ControllerProfileData)(object)profile)
        {
        }

    }
}
