/*
 * Looks up the localized TM52 pass or fail text in the resource table for a test result.
 */
using System.Text;

namespace CYDAFEN.ReportGenerator.Data.HelperMethods
{
    public static class StringHelpers
    {
        public static string PassFailString(bool hasPassed)
        {
            if (hasPassed)
            {
                return RM.GetString("TM52_Pass");
            }
            else
            {
                return RM.GetString("TM52_Fail");
            }
        }
    }
}
