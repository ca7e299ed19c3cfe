/*
 * Holds the shared state and day-level queries for one zone under a TM59 overheating assessment,
 * layered on TM52ZoneObj. Derived version classes fill the four 365-entry day arrays in Calculate
 * and produce a result object. The annual totals here are plain sums over those arrays. Pass or
 * fail is not computed here but delegated to AssessmentStrategy, which must be assigned before
 * HasPassed is read. The constructor registers the result variables the calculation reads from the
 * zone.
 */
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TSDCalc;
using System;
using System.Linq;
using TSD;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
{
    public abstract class TM59ZoneObjContextBase : TM52ZoneObj
    {
        public abstract TM59ResultBase ToResultObject();

        public TM59RoomUse RoomUse { get; set; }
        public TM59SystemType SystemType { get; set; }
        public AdaptiveOverheatBuildingCat Category { get; set; }
        public bool CalculateAdditionalTM52Criteria { get; set; }

        /// <summary>
        /// Indexed by day minus one, so entry 0 is day 1; what each entry counts is decided by the
        /// derived Calculate.
        /// </summary>
        public int[] NightBedroomHoursOrDaysOverThreshold { get; } = new int[365];
        public int TM59NightBedroomResult => NightBedroomHoursOrDaysOverThreshold.Sum();

        public int TM59NatVentBedroomNightOccHours => BedroomNightOccupancy.Sum();

        public int[] BedroomNightOccupancy { get; } = new int[365];
        /// <summary>
        /// Only bedrooms can be flagged; a bedroom is flagged unless SummerOccupiedHours is exactly
        /// 3672.
        /// </summary>
        public bool TM59BedroomSetupIncorrectly => RoomUse == TM59RoomUse.Bedroom ? SummerOccupiedHours != 3672 : false;
        public abstract int TM59BedroomMaxExceedable { get; }

        public int[] MechVentHoursOverLimit { get; } = new int[365];
        public int[] MechVentOccHours { get; } = new int[365];

        public int TM59MechVentOccHours => MechVentOccHours.Sum();
        public int TM59MechVentHoursOverLimit => MechVentHoursOverLimit.Sum();
        /// <summary>
        /// Three percent of occupied hours, rounded down: 3000 occupied hours allow 90, and 1010
        /// allow 30 (30.3 floored).
        /// </summary>
        public int TM59MechVentMaxExceedableHours => (int)Math.Floor((double)(TM59MechVentOccHours * 0.03));

        public ITM59AssessmentStrategy AssessmentStrategy { get; set; }

        /// <summary>
        /// Throws NullReferenceException if no strategy has been assigned yet.
        /// </summary>
        public bool HasPassed => AssessmentStrategy.HasPassed(this);
        protected TM59ZoneObjContextBase(
        IZoneDataAdapter tsdZone,
        TM59RoomUse roomUse,
        TM59SystemType systemType,
        AdaptiveOverheatBuildingCat category,
        bool calculateAdditionalTM52Criteria
        ) : base(tsdZone, AdaptOverheatType.TM59)
        {
            RoomUse = roomUse;
            SystemType = systemType;
            CalculateAdditionalTM52Criteria = calculateAdditionalTM52Criteria;
            Category = category;

            AddResultVarToStorageDict(tsdZoneArray.DryResultantTemp);
            AddResultVarToStorageDict(tsdZoneArray.AOZ_NaturallyVentilatedBedroomTempOver26);
            AddResultVarToStorageDict(tsdZoneArray.OccApparantSensibleRate);
        }

        /// <summary>
        /// Note the parameter order: calculateAdditionalTM52Criteria comes before category here,
        /// but after it in the constructor this one chains to.
        /// </summary>
        protected TM59ZoneObjContextBase(
        IZoneDataAdapter tsdZone, 
        TM59RoomUse roomUse, 
        TM59SystemType systemType, 
        bool calculateAdditionalTM52Criteria, 
            AdaptiveOverheatBuildingCat category,
            float windSpeed) 
            : this(tsdZone, roomUse, systemType, category, calculateAdditionalTM52Criteria) 
        {
            WindSpeed = windSpeed;
        }

        public int GetBedroomNightOccDayResult(int day) => GetDayValueSafe(BedroomNightOccupancy, day);
        public int GetBedroomOver26DayResult(int day) => GetDayValueSafe(NightBedroomHoursOrDaysOverThreshold, day);
        public int GetMechVentOccDayResult(int day) => GetDayValueSafe(MechVentOccHours, day);
        public int GetMechVentOverLimitDayResult(int day) => GetDayValueSafe(MechVentHoursOverLimit, day);
        public bool GetBedroomSetupIncorrectDayResult(int day)
        {
            if (RoomUse != TM59RoomUse.Bedroom) return false;

            // A bedroom day is flagged if any hourly occupancy value on that day is zero or
            // negative.
            var occValue = getResultsForDay(day, tsdZoneArray.OccApparantSensibleRate);
            return occValue.Any(o => o <= 0);
        }

        public bool GetMechVentSetupIncorrectDayResult(int day)
        {
            // If it isnt a bedroom this thing doesnt count
            if (RoomUse != TM59RoomUse.Bedroom) { return false; }
            // Return setup incorrectly flag
            if (GetMechVentOccDayResult(day) != 24) { return true; }
            return false;
        }

        public virtual double GetPeakOperativeTempForDay(int day)
        {
            var tempOpZone = getResultsForDay(day, tsdZoneArray.OperativeZoneTemp);
            // When no results come back for the day, 0 is returned in place of a temperature.
            if (tempOpZone == null)
            {
                return 0;
            }
            else
            {
                return tempOpZone.Max();
            }
        }

        private int GetDayValueSafe(int[] array, int day)
        {
            // Days outside 1 to 365 give 0 instead of throwing; day 365 reads index 364.
            if (day < 1 || day > 365) return 0;
            return array[day - 1];
        }

        public abstract void Calculate(double[] maxAcceptTempBase, TM59AssessmentConfig config);
    }
}
