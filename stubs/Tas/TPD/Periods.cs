// Stand-in for the simulation host's systems library (TPD): results by period and combiner,
// computed from the hourly values a systems document holds (365 days x 24 hours).
using global::System;
using global::System.Linq;

namespace TPD
{
    internal static class Periods
    {
        internal static readonly int[] MonthDays = { 31, 28, 31, 30, 31, 30, 31, 31, 30, 31, 30, 31 };

        // hour ranges [first, last) of each period of the year
        static (int, int)[] Ranges(tpdResultsPeriod period)
        {
            switch (period)
            {
                case tpdResultsPeriod.tpdResultsPeriodHourly: return Enumerable.Range(0, 8760).Select(h => (h, h + 1)).ToArray();
                case tpdResultsPeriod.tpdResultsPeriodDaily: return Enumerable.Range(0, 365).Select(d => (d * 24, d * 24 + 24)).ToArray();
                case tpdResultsPeriod.tpdResultsPeriodWeekly: return Enumerable.Range(0, 53).Select(w => (w * 168, Math.Min(8760, w * 168 + 168))).ToArray();
                case tpdResultsPeriod.tpdResultsPeriodMonthly:
                    int start = 0;
                    return MonthDays.Select(n => { var r = (start, start + n * 24); start += n * 24; return r; }).ToArray();
                case tpdResultsPeriod.tpdResultsPeriodAnnual: return new[] { (0, 8760) };
                default: throw new ArgumentException("Results period " + period + " holds no values");
            }
        }

        internal static double[] Combine(double[] hourly, tpdResultsPeriod period, tpdCombinerType combiner) =>
            Ranges(period).Select(r =>
            {
                var v = new ArraySegment<double>(hourly, r.Item1, r.Item2 - r.Item1);
                switch (combiner)
                {
                    case tpdCombinerType.tpdCombinerTypeMean: return v.Average();
                    case tpdCombinerType.tpdCombinerTypeMax: return v.Max();
                    case tpdCombinerType.tpdCombinerTypeMin: return v.Min();
                    default: return v.Sum();
                }
            }).ToArray();
    }
}
