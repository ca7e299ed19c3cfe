using System;
using System.IO;
using System.Linq;

namespace CYDAFEN.ReportGenerator.Data.HelperMethods
{
    public static class FileChecking
    {
        /// <summary>
        /// Checks to see if the directory noted in the filepath exists.
        /// </summary>
        /// <param name="filepath">Filepath</param>
        /// <returns>True if directory exists</returns>
        public static bool CheckDirectoryExistsFromFilepath(string filepath)
        {
            if(filepath == null) 
            { return false; }

            // Only a backslash counts as a separator. A path with forward slashes or a bare file
            // name returns false.
            if (!filepath.Contains(@"\")) 
            { return false; }

            // The substring up to the last backslash is the folder. For example, "C:\a\b.txt"
            // checks "C:\a".
            int lastidx = filepath.LastIndexOf(@"\"); 
            
            // Get filepath without the filename (+\)
            if (!Directory.Exists(filepath.Substring(0, lastidx))) 
            { return false; }

            return true;
        }
    }
}
