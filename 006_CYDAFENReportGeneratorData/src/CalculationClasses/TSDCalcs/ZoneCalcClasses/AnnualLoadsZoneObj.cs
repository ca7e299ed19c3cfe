/*
 * Sums chosen hourly result variables of one zone over a range of days, clipped to the days the
 * simulation actually covers. The constructor records the simulated day range and registers each
 * variable to sum. SumResult then converts the requested day range to hour-of-year indices and
 * adds up the stored hourly values, optionally dividing by floor area.
 */
using System;
using System.Collections.Generic;
using TSD;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses
{
    public class AnnualLoadsZoneObj : ResultExtraction.TSDCalc.TSDZoneObj
    {

        public int TSDSimStartDay { get; }
        public int TSDSimEndDay { get; }

        public SumResultStruct SumResult(Tuple<int, int> period, tsdZoneArray resultVar, bool perFloorArea)
        {
            // A variable that was never registered, or a period with no overlap with the
            // simulation, yields -1 with sumCalculated false.
            if (!_m_zoneResults.ContainsKey(resultVar))
            {
                return new SumResultStruct(-1, false, false);
            }
            if (TSDSimEndDay < period.Item1 || TSDSimStartDay > period.Item2)
            {
                return new SumResultStruct(-1, false, false);
            }
            bool partial = false;
            // Days map to 1-based hours: day 1 covers hours 1 to 24, and day 10 covers hours 217
            // to 240.
            int startHour = (period.Item1 * 24) - 23;
            int endHour = period.Item2 * 24;
            // Both ends are clipped. If the simulation starts later and also ends earlier than
            // the period, the end is shortened as well.
            if (TSDSimStartDay > period.Item1)
            {
                startHour = (TSDSimStartDay * 24) - 23;
                partial = true;
            }
            if (TSDSimEndDay < period.Item2)
            {
                endHour = TSDSimEndDay * 24;
                partial = true;
            }
            double result = 0;
            // The loop index is 0-based, so startHour 217 reads Results[216]. Example: period
            // (10,20) with a simulation starting on day 15 gives startHour 337 and endHour 480, so
            // 144 values are summed and the result is flagged partial.
            for (int i = startHour - 1; i < endHour; i++)
            {
                result += _m_zoneResults[resultVar].Results[i];
            }
            if (perFloorArea)
            {
                result /= FloorArea;
            }

            return new SumResultStruct(result, partial, true);
        }

        public AnnualLoadsZoneObj(IZoneDataAdapter tsdZone, List<tsdZoneArray> resultsToSumList, int TSDStartDay, int TSDEndDay) : base(tsdZone)
        {
            if (resultsToSumList == null || resultsToSumList.Count == 0)
                throw new NullReferenceException("The result parameter list passed cannot be empty or null.");

            // The day range must satisfy 1 <= start <= end <= 365.
            if (TSDStartDay <= 0 || TSDStartDay > TSDEndDay || TSDEndDay > 365)
                throw new ArgumentException("Bad TSDStartDay or TSDEndDay");

            TSDSimEndDay = TSDEndDay;
            TSDSimStartDay = TSDStartDay;

            foreach (var resultVar in resultsToSumList)
            {
                AddResultVarToStorageDict(resultVar);
            }
        }
    }
    public struct SumResultStruct
    {
        public double sumResult;
        public bool partialResults;
        public bool sumCalculated;
        public SumResultStruct(double result, bool partial, bool hasCalculated)
        {
            sumResult = result;
            partialResults = partial;
            sumCalculated = hasCalculated;
        }
    }
}
