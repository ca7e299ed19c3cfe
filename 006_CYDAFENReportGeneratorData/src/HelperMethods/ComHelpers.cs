namespace CYDAFEN.ReportGenerator.Data.HelperMethods
{
    public static class COMHelpers
    {
        /// <summary>
        /// Converts the VT_BOOL flag returned from a COM component to a bool.
        /// </summary>
        /// <param name="vt_bool">The VT_BOOL value to convert.</param>
        public static bool ConvertVT_BOOLToBool(this int vt_bool)
        {
            // http://msdn.microsoft.com/en-us/library/cc237864.aspx
            if (vt_bool == 0)
            {
                // Any nonzero value is treated as true, not just -1.
                return false;
            }
			
            return true;
        }
		
        /// <summary>
        /// Converts the bool to VT_BOOL (used to pass in a value to a COM component).
        /// </summary>
        /// <param name="theBool">if set to <c>true</c> [the bool].</param>
        public static int ConvertBoolToVT_BOOL(this bool theBool)
        {
            // http://msdn.microsoft.com/en-us/library/cc237864.aspx
            if (theBool)
            {
                // VT_BOOL true is -1 (all bits set), not 1.
                return -1;
            }
			
            return 0;
        }
        
        /// <summary>
        /// Gets a COM object's results data that is dynamically assigned
        /// based on the resultsColumnIndex and resultsPeriod.
        /// </summary>
        /// <param name="COMObject">The COM object.</param>
        /// <param name="resultColumnIndex">Index of the results column.</param>
        /// <param name="period">The result period.</param>
        /// <param name="combiner">The chosen result combiner.</param>
        /// <exception cref="System.ArgumentNullException">COMObject</exception>
        public static double[] GetResultsDataFromSystems(object COMObject, int resultColumnIndex, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner)
        {
            if (COMObject == null)
            {
                throw new System.ArgumentNullException("COMObject");
            }

            // The element count must match the period, because it is passed as the requested count
            // to GetResultsData, starting from index 1.
            int elements = 0;
            switch (period)
            {
                case TPD.tpdResultsPeriod.tpdResultsPeriodAnnual:
                    elements = 1;
                    break;
                case TPD.tpdResultsPeriod.tpdResultsPeriodMonthly:
                    elements = 12;
                    break;
                case TPD.tpdResultsPeriod.tpdResultsPeriodWeekly:
                    // 53 entries cover the partial week at the end of a 365-day year.
                    elements = 53;
                    break;
                case TPD.tpdResultsPeriod.tpdResultsPeriodDaily:
                    elements = 365;
                    break;
                case TPD.tpdResultsPeriod.tpdResultsPeriodHourly:
                    // 8760 is 365 × 24, so there is no leap-day data.
                    elements = 8760;
                    break;
                default:
                    throw (new System.Exception(RM.GetString("BaseComponent_UnexpectedResultsPeriod")));
            }

            try
            {
                // The dynamic call binds at run time, so a COM object without a matching
                // GetResultsData fails inside this try and yields null.
                System.Array results = ((dynamic)COMObject).GetResultsData(period, combiner, resultColumnIndex, 1, elements) as System.Array;
                // A non-array result also becomes null because of the "as" cast.
                return results == null ? null : results.ToZeroBasedArray<double>();
            }
            catch (System.Exception)
            {
                // Every failure, whether binding or COM, is reported as null, so callers must
                // check for null.
                return null;
            }
        }
    }
}
