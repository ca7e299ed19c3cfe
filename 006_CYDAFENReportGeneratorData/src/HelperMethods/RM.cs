using System;
using System.Linq;
using System.Text;
using CYDAFEN.ReportGenerator.Data.Properties;

namespace CYDAFEN.ReportGenerator.Data.HelperMethods
{
    /// <summary>
    /// Resources Manager
    /// </summary>
    public static class RM
    {

        /// <summary>
        /// Returns a string from string table Resources.resx
        /// </summary>
        /// <param name="ResourceName">of the string</param>
        /// <returns>string</returns>
        public static string GetString(string ResourceName)
        {
            // Returns null when the resource name is not found.
            return Resources.ResourceManager.GetString(ResourceName);
        }

        /// <summary>
        /// Returns a formatted string from the specified resource ID with one insert value using String.Format
        /// </summary>
        /// <param name="ResourceString">e.g. "ERR_SUCCESS"</param>
        /// <param name="InsertString1">string to be inserted for "{0}"</param>
        /// <returns>Formatted string, or null if the resource is not found</returns>
        public static string FmtStr(string ResourceString, string InsertString1)
        {
            string retval = GetString(ResourceString);

            if (retval == null)
                return null;

            // The resource text must contain a {0} placeholder. Extra placeholders such as {1}
            // make string.Format throw.
            return string.Format(retval, InsertString1);
        }

        /// <summary>
        /// Returns a formatted string from the specified resource ID with two insert values using String.Format
        /// </summary>
        /// <param name="ResourceString">e.g. "ERR_SUCCESS"</param>
        /// <param name="InsertString1">string to be inserted for "{0}"</param>
        /// <param name="InsertString2">string to be inserted for "{1}"</param>
        /// <returns>Formatted string, or null if the resource is not found</returns>
        public static string FmtStr(string ResourceString, string InsertString1, string InsertString2)
        {
            string retval = GetString(ResourceString);

            if (retval == null)
                return null;

            // Placeholders beyond {1} in the resource text make string.Format throw.
            return string.Format(retval, InsertString1, InsertString2);
        }
    }
}
