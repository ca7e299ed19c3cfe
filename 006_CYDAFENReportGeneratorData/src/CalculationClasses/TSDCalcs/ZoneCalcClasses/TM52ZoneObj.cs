using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using TSD;
using System;
using System.Linq;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TSDCalc;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses
{
    public class TM52ZoneObj : ResultExtraction.TSDCalc.TSDZoneObj
    {
        private int[] _m_DeltaT = new int[8760];
        /// <summary>
        /// A value a day of the year, indexed by day - 1. TM52 fills only days 121-273 (1 May-30
        /// Sep); the other entries stay 0.
        /// </summary>
        private int[] _m_DaySummerOccupiedHours = new int[365];
        private int[] _m_TM52C1HoursOver = new int[273];
        private int[] _m_TM52C2DayWeightedExccedance = new int[273];
        private int[] _m_TM52C3HoursOverAbsLimit = new int[273];
        private float _m_WindSpeed = 0.1f;

        protected AdaptOverheatType _m_Type;

        /// <summary>
        /// Returns the total exceeding hours of the TM52C1 overheat calculation for the zone
        /// </summary>
        public int TM52C1Result => _m_TM52C1HoursOver.Sum();

        /// <summary>
        /// Returns total Summer occupied hours.
        /// </summary>
        public int SummerOccupiedHours => _m_DaySummerOccupiedHours.Sum();

        /// <summary>
        /// Returns total Day Summer Occupied hours intact.
        /// </summary>
        public int[] DaySummerOccupiedHours => _m_DaySummerOccupiedHours;

        /// <summary>
        /// Returns the max recorded DayResult for TM52C2 overhelt calculation for the zone
        /// </summary>
        public int TM52C2Result => ArrayMethods.FindPeakValue(_m_TM52C2DayWeightedExccedance);

        /// <summary>
        /// Returns the total hours over the absolute limit of the TM52C3 overheat calculation for the zone
        /// </summary>
        public int TM52C3Result => _m_TM52C3HoursOverAbsLimit.Sum();

        /// <summary>
        /// The max exceed-able hours for TM52C1 test
        /// </summary>
        public int TM52C1MaxExceedableHours
        {
            get
            {
                switch (_m_Type)
                {
                    case AdaptOverheatType.TM52:
                        // 3% of summer occupied hours, floored. For example, 1530 hours gives 45.
                        return (int)Math.Floor(((SummerOccupiedHours) * 0.03));
                    case AdaptOverheatType.TM59:
                    case AdaptOverheatType.PSBP:
                        // TM59 and PSBP use a fixed limit of 40 hours.
                        return 40;
                    default:
                        throw new NotImplementedException("No limit for the max exceedable hours set for this overheating type");
                }
            }
        }

        /// <summary>
        /// Bool returning whether the zone has passed at least two of the three TM52 tests.
        /// </summary>
        public virtual bool HasPassed
        {
            get
            {
                bool hasPassed = false;

                int passTestCount = 0;
                // Passing needs at least two of the three tests. Types other than TM52 and
                // PSBP never pass here.
                switch (_m_Type)
                {
                    case AdaptOverheatType.TM52:
                    case AdaptOverheatType.PSBP:
                        if (this.TM52C1Result <= this.TM52C1MaxExceedableHours)
                            passTestCount++;
                        // C2 fails when a day's weighted exceedance is above 6.
                        if (this.TM52C2Result <= 6)
                            passTestCount++;
                        // C3 fails on any hour with deltaT of 4 or more.
                        if (this.TM52C3Result == 0)
                            passTestCount++;

                        if (passTestCount >= 2)
                            hasPassed = true;
                        break;
                    default:
                        hasPassed = false;
                        break;
                }

                return hasPassed;
            }
        }

        /// <summary>
        /// Returns the enum of the Adaptive Overheat type
        /// </summary>
        public AdaptOverheatType AdaptiveType => _m_Type;

        public int[] HourlyDeltaT => _m_DeltaT;

        /// <summary>
        /// Creates the adaptive overheating zone object for the given zone and overheating type
        /// </summary>
        /// <param name="tsdZone"></param>
        /// <param name="type"></param>
        public TM52ZoneObj(IZoneDataAdapter tsdZone, AdaptOverheatType type) : base(tsdZone)
        {
            _m_Type = type;

            this.AddResultVarToStorageDict(tsdZoneArray.zonAirTemp);
            this.AddResultVarToStorageDict(tsdZoneArray.zonRadTemp);
            this.AddResultVarToStorageDict(tsdZoneArray.zonOccPeople);
        }

        protected TM52ZoneObj(IZoneDataAdapter tsdZone) : base(tsdZone)
        {
        }

        protected TM52ZoneObj() { }


        public virtual void CalculateAdaptOverheatResults(double[] maxAcceptTempArray)
        {
            switch (_m_Type)
            {
                case AdaptOverheatType.TM52:
                case AdaptOverheatType.PSBP:
                    this.CalculateDeltaTArray(maxAcceptTempArray);
                    this.CalculateTM52C1();
                    this.CalculateTM52C2();
                    this.CalculateTM52C3();
                    break;
                default:
                    throw new NotImplementedException("Unexpected Overheating calculation type passed!");
            }
        }

        /// <summary>
        /// Get the TM52C1 overheating result for the given day. Int between 121-273
        /// </summary>
        /// <param name="day"></param>
        /// <returns></returns>
        public int GetTM52C1DayResult(int day)
        {
            if (day >= 121 && day <= 273)
            {
                return _m_TM52C1HoursOver[day - 1];
            }
            return 0;
        }

        /// <summary>
        /// Get the TM52C2 overheating result for the given day. Int between 121-273
        /// </summary>
        /// <param name="day"></param>
        /// <returns></returns>
        public int GetTM52C2DayResult(int day)
        {
            if (day >= 121 && day <= 273)
            {
                return _m_TM52C2DayWeightedExccedance[day - 1];
            }
            return 0;
        }

        /// <summary>
        /// Get the TM52C3 overheating result for the given day. Int between 121-273
        /// </summary>
        /// <param name="day"></param>
        /// <returns></returns>
        public int GetTM52C3DayResult(int day)
        {
            if (day >= 121 && day <= 273)
            {
                return _m_TM52C3HoursOverAbsLimit[day - 1];
            }
            return 0;
        }

        /// <summary>
        /// Get the Summer Day Occupied hours for the given day. Int between 121 - 273
        /// </summary>
        /// <param name="day"></param>
        /// <returns></returns>
        public int GetSummerDayOccupiedHours(int day)
        {
            if (day >= 121 && day <= 273)
            {
                return _m_DaySummerOccupiedHours[day - 1];
            }
            return 0;
        }

        /// <summary>
        /// day is 1-based, and 0 or anything above 365 runs outside the year array.
        /// </summary>
        public double GetPeakOperativeTempForDay(int day)
        {
            double[] opTemp = this.ResultantTemperature();
            double[] dayResults = new double[24];

            for (int i = 0; i < 24; i++)
            {
                dayResults[i] = opTemp[(day - 1) * 24 + i];
            }

            return ArrayMethods.FindPeakValue(dayResults);
        }

        /// <summary>
        /// Calculates the hourly exceedable value above the comfort temp for the year.
        /// </summary>
        /// <param name="maxAcceptTempArray"></param>
        public void CalculateDeltaTArray(double[] maxAcceptTempArray, Func<double, double> upliftFunc = null)
        {
            if (maxAcceptTempArray.Length != 273)
            {
                throw new Exception("The maxAcceptTempArray should have length 273.");
            }
            double maxAcceptTemp = 0;
            double resultantTemp;
            int startPos;
            int dayCount;
            int delta;

            var resultantTempArray = this.ResultantTemperature();

            //We want to work out the temperature boundaries values from the 1st May - 30 September
            for (int i = 121; i < 274; i++)
            {
                maxAcceptTemp = maxAcceptTempArray[i - 1];
                startPos = i * 24 - 24;
                dayCount = 1;

                for (int j = startPos; j < startPos + 24; ++j)
                {
                    //Check we're only calculating for occupied hours
                    if (_m_zoneResults[tsdZoneArray.zonOccPeople].Results[j] > 0)
                    {
                        resultantTemp = resultantTempArray[j];
                        double mat = maxAcceptTemp;
                        if (upliftFunc != null)
                        {
                            mat = maxAcceptTemp + upliftFunc(resultantTemp);
                        }
                        // deltaT is rounded half away from zero. For example, 27.5 against a limit
                        // of 26 gives 2.
                        delta = (int)Math.Round((resultantTemp - mat), 0, MidpointRounding.AwayFromZero);

                        // Only positive exceedances are stored, so unoccupied or comfortable hours
                        // stay 0. Values are never cleared, so a second call with lower limits
                        // leaves the earlier values in place.
                        if (delta > 0)
                        {
                            delta = _m_DeltaT[j] = delta;
                        }
                    }
                    dayCount += 1;
                }
            }
        }

        /// <summary>
        /// Calculates the TM52C1 Result array
        /// </summary>
        public void CalculateTM52C1()
        {
            for (int i = 121; i < 274; i++)
            {
                int numOccupiedHours = 0;
                int numExceedHours = 0;

                numOccupiedHours = ArrayMethods.ValuesBiggerThanZeroInArray(this._m_zoneResults[tsdZoneArray.zonOccPeople].RetreiveDayResultsFromResultsArray(i));
                // Counts hours with a positive deltaT. Only occupied hours can be positive.
                numExceedHours = ArrayMethods.ValuesBiggerThanZeroInArray(GetDayResultsFromDeltaTArray(i));

                _m_DaySummerOccupiedHours[i - 1] = numOccupiedHours;
                _m_TM52C1HoursOver[i - 1] = numExceedHours;
            }
        }

        /// <summary>
        /// Calculates the TM52C2 result array
        /// </summary>
        public void CalculateTM52C2()
        {
            for (int i = 121; i < 274; i++)
            {
                int dayExccedanceCount = 0;

                int[] dayArrayResults = GetDayResultsFromDeltaTArray(i);
                for (int j = 0; j < 24; j++)
                {
                    // Hours with deltaT of 4 or more are left out of the C2 daily sum. For
                    // example, deltas of 1, 2 and 3 sum to 6.
                    if (dayArrayResults[j] <= 3)
                    {
                        dayExccedanceCount = dayExccedanceCount + dayArrayResults[j];
                    }
                }

                _m_TM52C2DayWeightedExccedance[i - 1] = dayExccedanceCount;
            }
        }

        /// <summary>
        /// Calculates the TM52C3 result
        /// </summary>
        public void CalculateTM52C3()
        {
            for (int i = 121; i < 274; i++)
            {
                int dayExccedanceCount = 0;

                int[] dayArrayResults = GetDayResultsFromDeltaTArray(i);
                for (int j = 0; j < 24; j++)
                {
                    if (dayArrayResults[j] >= 4)
                    {
                        dayExccedanceCount++;
                    }
                }

                _m_TM52C3HoursOverAbsLimit[i - 1] = dayExccedanceCount;
            }
        }

        private int[] GetDayResultsFromDeltaTArray(int day)
        {
            int[] retitems = new int[24];
            int startPos = (day - 1) * 24;
            int count = 0;
            for (int j = startPos; j < startPos + 24; ++j)
            {
                retitems[count] = _m_DeltaT[j];
                count++;
            }

            return retitems;
        }

        public float WindSpeed
        {
            get
            {
                return this._m_WindSpeed;
            }

            set
            {
                this._m_WindSpeed = value;
            }
        }

        public double[] ResultantTemperature()
        {
            double[] ta = this._m_zoneResults[TSD.tsdZoneArray.zonAirTemp].Results;
            double[] tr = this._m_zoneResults[TSD.tsdZoneArray.zonRadTemp].Results;

            float wind = this.WindSpeed;
            // Operative temperature weights air against radiant temperature by sqrt(10v). At the
            // default v = 0.1 the factor is 1, so the result is their plain average.
            double windFactor = Math.Sqrt(10 * wind);
            double[] to = new double[8760];
            for (int i = 0; i < 8760; ++i)
            {
                to[i] = (ta[i] * windFactor + tr[i]) / (1 + windFactor);
            }

            return to;
        }
    }
}
