using CYDAFEN.ReportGenerator.Data.HelperMethods;
using System;
using TPD;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    /// <summary>
    /// A plant day represents a day of the year. Important: for hours the total is ALWAYS 24
    /// Month is not used.
    /// </summary>
    public class PlantScheduleDay
    {
        #region Properties

        /// <summary>
        /// The actual COM day represented by this object
        /// </summary>
        protected TPD.PlantScheduleDay COMDay { get; }
        #endregion

        #region Methods
        /// <summary>
        /// Returns the PlantDayType type used by this day
        /// </summary>
        /// <returns></returns>
        public PlantDayType GetDayType()
        {
            // The null-conditional adds nothing here, because the constructor already guarantees
            // COMDay is not null.
            return new PlantDayType(this.COMDay?.GetDayType());
        }

        /// <summary>
        /// Returns the plant schedule value for an hour
        /// </summary>
        public int GetHourlyValue(int hour)
        {
            // Hours are 1-based, from 1 to 24. Zero or 25 throws before the engine is called.
            if (TimePeriods.CheckValidDayHour(hour) == false)
                throw new ArgumentException("Hour must be between 1 and 24");

            return COMDay.GetHourlyValue(hour);
        }

        /// <summary>
        /// Sets a value for this hour
        /// </summary>
        public void SetHourlyValue(int hour, int value)
        {
            if (TimePeriods.CheckValidDayHour(hour) == false)
                throw new ArgumentException("Hour must be between 1 and 24");

            COMDay.SetHourlyValue(hour, value);
        }

        /// <summary>
        /// Grabs a schedule holding this day
        /// </summary>
        public PlantSchedule GetSchedule()
        {
            // The owning schedule is wrapped without a null check.
            return new PlantSchedule(COMDay.GetSchedule());
        }
        #endregion

        #region Constructor
        public PlantScheduleDay(TPD.PlantScheduleDay comDay)
        {
            COMDay = comDay ?? throw new ArgumentNullException("comDay");
        }
        #endregion
    }
}
