using CYDAFEN.ReportGenerator.Data.Enums;
using TSD;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses;
using System;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59Assessments
{
    /// <summary>
    /// Strategy implementation for TM59:2017
    /// </summary>
    public class TM59Assessment2017 : ITM59AssessmentStrategy
    {
        /// <summary>
        /// Gets the assessment version label used for reporting and registry lookups.
        /// </summary>
        public virtual string VersionLabel => "TM59:2017";

        /// <summary>
        /// Executes the TM59:2017 calculation sequence.
        /// </summary>
        /// <param name="context">The context payload containing zone data to be mutated.</param>
        /// <param name="maxBaseAcceptTempArray">Base temperature ceiling from TAS.</param>
        /// <param name="config">Era-specific configuration (Category I/II/III).</param>
        public virtual void Calculate(TM59ZoneObjContextBase context, double[] maxBaseAcceptTempArray, TM59AssessmentConfig config)
        {
            // Only the 2017 config carries the building category this strategy needs, so any other
            // config type is rejected.
            if (!(config is TM59AssessmentConfig2017 config2017))
            {
                throw new ArgumentException("Invalid configuration type for TM59Assessment2017.");
            }

            AdaptiveOverheatBuildingCat category = config2017.Category;

            switch (context.SystemType)
            {
                case TM59SystemType.NatVent:
                    // The daily limits are the base limits plus the category addition, and C1 uses
                    // them.
                    double[] maxAcceptTempArray = this.CalculateMaxAcceptableTempArray(maxBaseAcceptTempArray, category);

                    context.CalculateDeltaTArray(maxAcceptTempArray);
                    context.CalculateTM52C1();

                    if (context.RoomUse == TM59RoomUse.Bedroom)
                    {
                        this.CalculateTM59NightBedroomCriteria(context);
                    }

                    if (context.CalculateAdditionalTM52Criteria)
                    {
                        context.CalculateTM52C2();
                        context.CalculateTM52C3();
                    }
                    break;
                case TM59SystemType.MechVent:
                    this.CalculateTM59MechVentOverheatCriteria(context);
                    break;
                default:
                    throw new Exception("Unexpected TM59SystemType encountered.");
            }
        }

        /// <summary>
        /// Retrieves the TM59:2017 comfort temperature uplift constant based on the building category.
        /// </summary>
        /// <param name="category">The TM59 building category (I, II, or III).</param>
        /// <returns>The temperature constant to add to the base comfort temperature.</returns>
        public double GetCategoryAddition(AdaptiveOverheatBuildingCat category)
        {
            // Each category adds a fixed number of degrees: 2, 3 or 4 for Categories I, II and
            // III.
            switch (category)
            {
                case AdaptiveOverheatBuildingCat.CategoryI:
                    return 2.0d;
                case AdaptiveOverheatBuildingCat.CategoryII:
                    return 3.0d;
                case AdaptiveOverheatBuildingCat.CategoryIII:
                    return 4.0d;
                default:
                    throw new ArgumentOutOfRangeException(nameof(category), "Invalid adaptive overheat category.");
            }
        }

        /// <summary>
        /// TM59:2017 era-specific overheat evaluation logic.
        /// Checks if a zone passes the TM59:2017 overheat criteria.
        /// </summary>
        /// <param name="context">Zone-specific pre-evaluated results encapsulated in a context object.</param>
        /// <returns>True if the zone passes, otherwise false.</returns>
        public virtual bool HasPassed(TM59ZoneObjContextBase context)
        {
            switch (context.SystemType)
            {
                case TM59SystemType.NatVent:
                    if (context.TM52C1Result > context.TM52C1MaxExceedableHours)
                    {
                        return false;
                    }

                    if (context.RoomUse == TM59RoomUse.Bedroom && context.TM59NightBedroomResult > context.TM59BedroomMaxExceedable)
                    {
                        return false;
                    }
                    break;
                case TM59SystemType.MechVent:
                    if (context.TM59MechVentHoursOverLimit > context.TM59MechVentMaxExceedableHours)
                    {
                        return false;
                    }
                    break;
                default:
                    throw new Exception("Unexpected TM59SystemType encountered in HasPassed.");
            }

            return true;
        }

        /// <summary>
        /// Calculates night occupancy and overheat threshold exceedance specifically for bedrooms.
        /// </summary>
        /// <param name="context">The zone context holding the target arrays, results, and occupancy profiles.</param>
        /// <param name="startDay">The first day of the year to evaluate (Defaults to 1).</param>
        /// <param name="endDay">The last day of the year to evaluate (Defaults to 365).</param>
        protected virtual void CalculateTM59NightBedroomCriteria(TM59ZoneObjContextBase context, int startDay = 1, int endDay = 365)
        {
            double[] results = context.ResultantTemperature();
            for (int i = startDay; i <= endDay; ++i)
            {
                int nightOccCount = 0;
                int power26ExceedCount = 0;

                double[] dayOccupRes = context.getResultsForDay(i, tsdZoneArray.zonOccPeople);
                int dayStart = (i - 1) * 24;

                for (int h = 0; h < 24; ++h)
                {
                    // Night hours are 22:00-07:00. Hour index = (day-1)*24 + h.
                    if (h < 7 || h >= 22)
                    {
                        if (dayOccupRes[h] > 0)
                        {
                            nightOccCount++;
                        }

                        int flatIndex = dayStart + h;
                        if (results[flatIndex] >= 26)
                        {
                            power26ExceedCount++;
                        }
                    }
                }

                context.BedroomNightOccupancy[i - 1] = nightOccCount;
                context.NightBedroomHoursOrDaysOverThreshold[i - 1] = power26ExceedCount;
            }
        }

        /// <summary>
        /// Flexible implementation to assess Mechanical Ventilation overheating parameters.
        /// </summary>
        /// <param name="context">The core context payload containing the target arrays and occupancy profiles.</param>
        /// <param name="baseThreshold">The fixed internal temperature threshold in °C (e.g., 26.0°C).</param>
        /// <param name="occupiedOnly">Determines if assessment applies exclusively during scheduled occupancy hours.</param>
        /// <param name="startDay">The first day of the simulation year to evaluate (Defaults to 1).</param>
        /// <param name="endDay">The last day of the simulation year to evaluate (Defaults to 365).</param>
        /// <param name="upliftFunc">Optional lambda to calculate a dynamic temperature uplift from the resultant temperature.</param>
        protected void CalculateTM59MechVentOverheatCriteria(
            TM59ZoneObjContextBase context,
            double baseThreshold = 26.0,
            bool occupiedOnly = true,
            int startDay = 1,
            int endDay = 365,
            Func<double, double> upliftFunc = null)
        {
            double[] results = context.ResultantTemperature();
            for (int i = startDay; i <= endDay; ++i)
            {
                int occCount = 0;
                int power26ExceedCount = 0;

                double[] dayOccupRes = context.getResultsForDay(i, tsdZoneArray.zonOccPeople);
                int dayStart = (i - 1) * 24;

                for (int h = 0; h < 24; ++h)
                {
                    // With occupiedOnly false, every hour counts and MechVentOccHours becomes 24
                    // per day.
                    if (occupiedOnly && dayOccupRes[h] > 0 || !occupiedOnly)
                    {
                        int flatIndex = dayStart + h;
                        occCount++;

                        // An uplift raises the threshold as a function of the hour's own resultant
                        // temperature.
                        double exceedanceThreshold = upliftFunc != null ? baseThreshold + upliftFunc(results[flatIndex]) : baseThreshold;

                        if (results[flatIndex] >= exceedanceThreshold)
                        {
                            power26ExceedCount++;
                        }
                    }
                }

                context.MechVentOccHours[i - 1] = occCount;
                // Summer occupied hours are overwritten with these counts, keyed by day - 1 across
                // the evaluated days.
                context.DaySummerOccupiedHours[i - 1] = occCount;
                context.MechVentHoursOverLimit[i - 1] = power26ExceedCount;
            }

        }

        /// <summary>
        /// Applies the proper 2017 category-based temperature uplift to the base array.
        /// </summary>
        /// <param name="maxBaseAcceptTempArray">The raw TAS array of maximum allowed temperatures per day.</param>
        /// <param name="category">The TM59 building category (I, II, or III).</param>
        /// <returns>A new array with the category constant mathematically applied.</returns>
        public virtual double[] CalculateMaxAcceptableTempArray(
            double[] maxBaseAcceptTempArray,
            AdaptiveOverheatBuildingCat category)
        {
            if (maxBaseAcceptTempArray == null)
                throw new ArgumentNullException(nameof(maxBaseAcceptTempArray));

            double addition = this.GetCategoryAddition(category);
            double[] resultArray = new double[maxBaseAcceptTempArray.Length];

            for (int i = 0; i < resultArray.Length; i++)
            {
                resultArray[i] = maxBaseAcceptTempArray[i] + addition;
            }

            return resultArray;
        }
    }
}
