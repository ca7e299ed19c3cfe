using System;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    /// <summary>
    /// Represents a schedule of Energy Centre
    /// </summary>
    public class PlantSchedule
    {
        #region Properties
        //Underlying Schedule
        public TPD.PlantSchedule COMSchedule { get; }

        /// <summary>
        /// Name of the schedule
        /// </summary>
        public string Name { get { return COMSchedule.Name; } set { COMSchedule.Name = value; } }

        /// <summary>
        /// Description of the schedule
        /// </summary>
        public string Description { get { return COMSchedule.Description; } set { COMSchedule.Description = value; } }

        /// <summary>
        /// Type of the schedule
        /// </summary>
        public TPD.tpdScheduleType Type { get { return COMSchedule.Type; } set { COMSchedule.Type = value; } }

        /// <summary>
        /// Function type of the schedule in case it is a function schedule
        /// </summary>
        public TPD.tpdScheduleFunctionType FunctionType { get { return COMSchedule.FunctionType; } set { COMSchedule.FunctionType = value; } }

        /// <summary>
        /// Load type of the schedule in case it is a function schedule
        /// </summary>
        public Enums.tpdZoneLoadData FunctionLoads { get { return (Enums.tpdZoneLoadData)COMSchedule.FunctionLoads; } set { COMSchedule.FunctionLoads = (int)value; } }

        #endregion Properties

        #region Methods
        /// <summary>
        /// Get day count for the schedule
        /// </summary>
        /// <returns>Day Count</returns>
        public int GetScheduleDayCount()
        {
            return COMSchedule.GetScheduleDayCount();
        }

        /// <summary>
        /// Number of operable hours in the schedule if the schedule is a yearly schedule
        /// </summary>
        /// <returns>Number of hours or 0 if schedule is not a yearly schedule</returns>
        public int GetNumOperableHoursForYearlySchedule()
        {
            // Only yearly schedules are passed to the COM count. Every other type, including an
            // unset one, yields 0.
            if (Type != TPD.tpdScheduleType.tpdScheduleYearly)
                return 0;
            return COMSchedule.GetNumOperableHours();
        }

        /// <summary>
        /// Get the number of operable hours for the given month
        /// </summary>
        /// <param name="month">Month one based</param>
        /// <returns>Operable Hours or 0 if schedule is a function schedule/not set</returns>
        /// <exception cref="ArgumentException">Month is not between 1 and 12</exception>
        public int GetNumMonthlyOperableHours(int month)
        {
            // The month is checked before the type, so a bad month throws even on a function
            // schedule that would otherwise return 0.
            if (month < 1 || month > 12)
                throw new ArgumentException("Month must be a number between 1 and 12.");
            // A Type of 0 is treated as a schedule with no type set. It returns 0 like a function
            // schedule rather than being passed to COM.
            if (Type == TPD.tpdScheduleType.tpdScheduleFunction || Type == 0)
                return 0;
            return COMSchedule.GetNumMonthlyOperableHours(month);
        }

        /// <summary>
        /// Get the year value for the given hour
        /// </summary>
        /// <param name="hour">Hour of the year between 1 and 8760</param>
        /// <returns>Year value or 0 if index is wrong or schedule is not a yearly schedule or schedule is not set</returns>
        public int GetYearlyValue(int hour)
        {
            // Out-of-range hours and non-yearly schedules return 0 instead of throwing. Callers
            // cannot tell that apart from an hour whose stored value is 0.
            if (Type != TPD.tpdScheduleType.tpdScheduleYearly || hour < 1 || hour > 8760 || COMSchedule == null)
                return 0;
            return COMSchedule.GetYearlyValue(hour);
        }

        /// <summary>
        /// Set year value for the given hour
        /// </summary>
        /// <param name="hour">Hour of the year between 1 and 8760</param>
        /// <param name="nNewValue">New value of the profile</param>
        public void SetYearlyValue(int hour, int nNewValue)
        {
            // Invalid hours and non-yearly schedules are ignored without any error, so a caller
            // gets no sign that the write did not happen.
            if (Type != TPD.tpdScheduleType.tpdScheduleYearly || hour < 1 || hour > 8760 || COMSchedule == null)
                return;
            COMSchedule.SetYearlyValue(hour, nNewValue);
        }

        /// <summary>
        /// Set all year values from the given array
        /// </summary>
        /// <param name="array">Array of all 8760 values</param>
        public void SetYearlyValues(Array array)
        {
            // The array goes to the COM object unchecked. Its length and element type are not
            // validated here, only the schedule type.
            if (Type != TPD.tpdScheduleType.tpdScheduleYearly || COMSchedule == null)
                return;
            COMSchedule.SetYearlyValues(array);
        }

        /// <summary>
        /// Get the energy centre of the schedule
        /// </summary>
        /// <returns>Energy Centre</returns>
        public EnergyCentre GetEnergyCentre()
        {
            // A new EnergyCentre wrapper is created on each call, so two calls give two separate
            // instances.
            return new EnergyCentre(COMSchedule.GetEnergyCentre());
        }

        /// <summary>
        ///  Get the schedule day for the given index (1 based)
        /// </summary>
        /// <param name="index">1 Based day index</param>
        /// <returns>PlantScheduleDay object for the given day for WC or FC schedules, for Yearly schedules only day index 1 is available</returns>
        public PlantScheduleDay GetScheduleDay(int index)
        {
            // A new wrapper is built on every call. For yearly schedules only index 1 is
            // documented as available.
            return new PlantScheduleDay(COMSchedule?.GetScheduleDay(index));
        }
        #endregion Methods

        #region Constructor
        public PlantSchedule(TPD.PlantSchedule schedule)
        {
            // A null schedule is rejected here, so every member below can read COMSchedule without
            // a wrapper-level null check.
            COMSchedule = schedule ?? throw new ArgumentNullException("schedule");
        }
        #endregion Constructor
    }
}
