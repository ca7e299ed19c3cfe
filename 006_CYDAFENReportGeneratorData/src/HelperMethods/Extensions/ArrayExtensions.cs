using System;
using System.Linq;

namespace CYDAFEN.ReportGenerator.Data.HelperMethods.Extensions
{
    public static class ArrayExtensions
    {
        /// <summary>
        /// Retreives the 24 hourly data for a day from an hourly results array
        /// </summary>
        /// <param name="resarr">The results array</param>
        /// <param name="day">The day of the year - valid values are 1-365</param>
        /// <returns></returns>
        public static double[] RetreiveDayResultsFromResultsArray(this double[] resarr, int day)
        {
            // The range check covers a 365-day year only. Day 366 is rejected even if the array
            // holds a leap year.
            if(day < 1 || day>365) { throw new Exception("Day must be between 1 and 365."); }

            double[] hourlyArr = new double[24];

            // Day d occupies zero-based indices (d - 1) * 24 to d * 24 - 1. For example, day 2
            // gives startIndex 25, so the loop reads indices 24 to 47.
            int startIndex = ((day * 24) - 23);

            int counter = 0;
            // The loop copies exactly 24 values. The array must therefore hold at least day * 24
            // entries, or indexing throws.
            for (int i = startIndex - 1; i < (startIndex + 23); i++)
            {
                hourlyArr[counter] = resarr[i];

                counter++;
            }

            return hourlyArr;
        }
    }
}
