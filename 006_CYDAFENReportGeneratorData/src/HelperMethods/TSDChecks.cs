using System;
using TSD;

namespace CYDAFEN.ReportGenerator.Data.HelperMethods
{
    public static class TSDChecks
    {
        public static bool ValidTSDStartAndEndDay(int startDay, int endDay)
        {
            // Requires 1 ≤ start ≤ end ≤ 365. Equal start and end, meaning a single day, is valid.
            if (startDay <= 0 || startDay > endDay || endDay > 365)
            {
                return false;
            }

            return true;
        }

        public static bool ValidTSDStartAndEndDay(TSDDocument doc)
        {
            if (doc == null)
            {
                throw new ArgumentNullException("doc");
            }

            // Reads the first and last day from the document's simulation data.
            return ValidTSDStartAndEndDay(((ISimulationData)((ITSD)doc).SimulationData).firstDay, ((ISimulationData)((ITSD)doc).SimulationData).lastDay);
        }

        /// <summary>
        /// Checks to see if a result is valid across the number of days, hr periods or other.
        /// </summary>
        /// <param name="TSDStartDay"></param>
        /// <param name="TSDEndDay"></param>
        /// <param name="AnalysisStartPeriod"></param>
        /// <param name="AnalysisEndPeriod"></param>
        /// <returns></returns>
        public static bool TSDContainsDataForAnalysedPeriod(int TSDStartDay, int TSDEndDay, int AnalysisStartPeriod, int AnalysisEndPeriod)
        {
            // Make sure valid.
            if(!ValidTSDStartAndEndDay(TSDStartDay, TSDEndDay))
            {
                return false;
            }

            // The analysed range must lie fully inside the simulated days. Both ends are
            // inclusive.
            if(TSDStartDay > AnalysisStartPeriod || TSDEndDay < AnalysisEndPeriod)
            {
                return false;
            }

            return true;
        }
    }
}
