/*
 * Finds the largest hourly value of a registered result variable for one zone within a range of
 * days, and reports the day and hour where it occurs. The simulated day range and the variables
 * are stored at construction. The requested period is then clipped to that range and the
 * hour-of-year indices are scanned. Ties keep the earliest hour, because only a strictly larger
 * value replaces the current peak.
 */
using System;
using System.Collections.Generic;
using TSD;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses
{
    public class PeakZoneObj : ResultExtraction.TSDCalc.TSDZoneObj
    {
        public PeakResultStruct PeakResult(tsdZoneArray resultVar, bool perFloorArea, Tuple<int, int> period = null)
        {
            // Without a period, the whole year from day 1 to day 365 is searched.
            if (period == null)
            {
                period = new Tuple<int, int>(1, 365);
            }
            if (!_m_zoneResults.ContainsKey(resultVar))
            {
                // Failures carry -1 for value, day and hour, with peakCalculated false.
                return new PeakResultStruct(-1, false, false, -1, -1);
            }
            if (TSDSimEndDay < period.Item1 || TSDSimStartDay > period.Item2)
            {
                return new PeakResultStruct(-1, false, false, -1, -1);
            }
            bool partial = false;
            // Same day-to-hour conversion and clipping of both ends as in SumResult.
            int startHour = (period.Item1 * 24) - 23;
            int endHour = period.Item2 * 24;
            if (TSDSimStartDay > period.Item1) //Hours need adjusting
            {
                startHour = (TSDSimStartDay * 24) - 23;
                partial = true;
            }
            if (TSDSimEndDay < period.Item2) //Hours need adjusting
            {
                endHour = TSDSimEndDay * 24;
                partial = true;
            }

            // Starting at double.MinValue means any stored value, including a negative one,
            // becomes the first peak.
            double peakResult = double.MinValue;
            int peakIndex = 0;
            for (int i = startHour - 1; i < endHour; i++)
            {
                if (_m_zoneResults[resultVar].Results[i] > peakResult)
                {
                    peakResult = _m_zoneResults[resultVar].Results[i];
                    // peakIndex is the 1-based hour of year, one more than the array index.
                    peakIndex = i + 1;
                }
            }

            // When FloorArea is 0, the raw peak is returned even if perFloorArea was requested.
            if (perFloorArea && FloorArea != 0)
            {
                peakResult /= FloorArea;
            }

            // Converting back: peakIndex 49 gives day 3, hour 1, and peakIndex 48 gives day 2,
            // hour 24.
            int peakDay = ((peakIndex - 1) / 24) + 1;
            int peakHour = ((peakIndex - 1) % 24) + 1;

            return new PeakResultStruct(peakResult, partial, true, peakDay, peakHour);
        }
        public int TSDSimStartDay { get; }
        public int TSDSimEndDay { get; }

        public PeakZoneObj(IZoneDataAdapter tsdZone, List<tsdZoneArray> resultsToPeakList, int TSDStartDay, int TSDEndDay) : base(tsdZone)
        {
            if (resultsToPeakList == null || resultsToPeakList.Count == 0)
                throw new NullReferenceException("The result parameter list passed cannot be empty or null.");

            if (TSDStartDay <= 0 || TSDStartDay > TSDEndDay || TSDEndDay > 365)
                throw new ArgumentException("Bad TSDStartDay or TSDEndDay");

            TSDSimStartDay = TSDStartDay;
            TSDSimEndDay = TSDEndDay;

            foreach (var resultVar in resultsToPeakList)
            {
                AddResultVarToStorageDict(resultVar);
            }
        }
    }
    public struct PeakResultStruct
    {
        public double peakResult;
        public bool partialResults;
        public bool peakCalculated;
        public int Day { get; set; }
        public int Hour { get; set; }
        public PeakResultStruct(double result, bool partial, bool hasCalculated, int day, int hour)
        {
            peakResult = result;
            partialResults = partial;
            peakCalculated = hasCalculated;
            Day = day;
            Hour = hour;
        }
    }
}
