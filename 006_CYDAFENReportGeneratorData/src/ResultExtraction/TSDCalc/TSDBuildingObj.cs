/*
 * Keeps a year of hourly building results for each registered result variable. A subclass
 * registers variables with AddResultVarToStorageDict, then calls AddResultsForDay for each day to
 * read that day's values from the TSD building data into a TSDYearlyZoneResultsHolder;
 * getResultsForDay slices one day back out. The holder stores the year as one flat 8760-value
 * array with 24 slots per day, and zone and surface results use it as well.
 */
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs;
using System;
using System.Collections.Generic;
using System.Linq;
using TSD;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TSDCalc
{
    public abstract class TSDBuildingObj
    {
        /// <summary>
        /// AddResultsForDay reads only the variables registered here; any others are never fetched.
        /// </summary>
        protected Dictionary<tsdBuildingArray, TSDYearlyZoneResultsHolder> _m_buildingResults = new Dictionary<tsdBuildingArray, TSDYearlyZoneResultsHolder>();

        public TSDBuildingObj(BuildingData buildingData)
        {
            // Throws NullReferenceException, not ArgumentNullException, for a null argument.
            if (buildingData == null)
                throw new NullReferenceException("The buildingData parameter cannot be null!");

            _m_TSDBuilding = buildingData;
        }
        protected TSD.BuildingData _m_TSDBuilding;
        /// <summary>
        /// Leaves _m_TSDBuilding unset, so a subclass that uses this constructor must assign
        /// _m_TSDBuilding before any AddResultsForDay call with registered variables.
        /// </summary>
        protected TSDBuildingObj() { }
        protected void AddResultVarToStorageDict( TSD.tsdBuildingArray resultVar)
        {
            // A repeat registration is ignored, so hours already read for that variable are kept.
            if (!_m_buildingResults.ContainsKey(resultVar))
            {
                _m_buildingResults.Add(resultVar, new TSDYearlyZoneResultsHolder(resultVar));
            }
        }

        /// <summary>
        /// Reads the results of the given day for every stored result variable.
        /// </summary>
        /// <param name="day">Day of the year, from 1 to 365.</param>
        public void AddResultsForDay(int day)
        {
            foreach (KeyValuePair<TSD.tsdBuildingArray, TSDYearlyZoneResultsHolder> pair in _m_buildingResults)
            {
                // The result goes through an as cast, so a non-array arrives as null and
                // addDayToResultsArray throws; that method also enforces the day range.
                System.Array results = _m_TSDBuilding.GetDailyBuildingResult(day, (int)pair.Key) as System.Array;

                pair.Value.addDayToResultsArray(results, day);

            }
        }


        /// <summary>
        /// Returns null for a variable that was never registered, and otherwise a fresh 24-value
        /// copy of that day.
        /// </summary>
        protected double[] getResultsForDay(int day, TSD.tsdBuildingArray resultVar)
        {
            if (day < 1 || day > 365)
            {
                throw new Exception("Day must be between 1 and 365.");
            }
            if (!_m_buildingResults.ContainsKey(resultVar))
            {
                return null;
            }

            return _m_buildingResults[resultVar].RetreiveDayResultsFromResultsArray(day);

        }
    }

    public class TSDYearlyZoneResultsHolder
    {
        private double[] _m_resultArray = new double[365 * 24];
        private int _m_resultVar;
        private Type _m_type;

        public TSDYearlyZoneResultsHolder(TSD.tsdZoneArray var)
        {
            _m_resultVar = (int)var;
            _m_type = typeof(TSD.tsdZoneArray);
        }

        public TSDYearlyZoneResultsHolder(TSD.tsdSurfaceArray var)
        {
            _m_resultVar = (int)var;
            _m_type = typeof(TSD.tsdSurfaceArray);
        }
        public TSDYearlyZoneResultsHolder(TSD.tsdBuildingArray var)
        {
            _m_resultVar = (int)var;
            _m_type = typeof(TSD.tsdBuildingArray);
        }

        /// <summary>
        /// Returns the stored array itself, so writes by a caller change the held results.
        /// </summary>
        public double[] Results
        {
            get { return _m_resultArray; }
        }

        /// <summary>
        /// Expects an array of at least 24 floats that will be placed into the correct place of the array.
        /// </summary>
        /// <param name="array">The hourly values of the day.</param>
        /// <param name="day">Day of the year, from 1 to 365.</param>
        public void addDayToResultsArray(System.Array array, int day)
        {
            if (array == null)
            {
                throw new NullReferenceException("The passed results array did not contain any data!");
            }
            if (array.Length <24)
            {
                throw new Exception("The passed array must contain a day's worth of data!");
            }
            if (day < 1 || day > 365)
            {
                throw new Exception("Day must be between 1 and 365.");
            }

            // Reading from GetLowerBound(0) copes with arrays that do not start at index 0, as COM
            // safe arrays may not.
            int lowerBound = array.GetLowerBound(0);
            // Day 3 gives indexBound 48, so its hours fill slots 48 to 71; any values beyond the
            // first 24 are ignored.
            int indexBound = (day-1) * 24;

            for (int i = 0; i < 24; i++)
            {
                // Each element is unboxed as float, so an array of doubles throws
                // InvalidCastException.
                _m_resultArray[indexBound + i ] = (float)array.GetValue(lowerBound + i);
            }
        }

        public double[] RetreiveDayResultsFromResultsArray(int day)
        {
            if (day < 1 || day > 365)
            {
                throw new Exception("Day must be between 1 and 365.");
            }

            double[] results = new double[24];

            // Day 3 gives first = 49, and the loop runs i from 48 to 71, the same slots that
            // addDayToResultsArray writes.
            int first = (day * 24) - 23;
            int j = 0;
            for (int i = first -1; i < first + 23; i++)
            {
                results[j] = _m_resultArray[i];
                j++;
            }


            return results;
        }
    }
}
