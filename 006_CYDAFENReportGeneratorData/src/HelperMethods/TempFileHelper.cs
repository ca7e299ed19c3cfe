using System;
using System.IO;

namespace CYDAFEN.ReportGenerator.Data.HelperMethods
{
    public static class TempFileHelper
    {
        /// <summary>
        /// Generates a filepath for a file in the computer Temp directory
        /// </summary>
        /// <param name="fileName">Filename to use</param>
        /// <param name="fileExtension">File extension to use (including dot)</param>
        /// <returns>Full filepath of the file</returns>
        public static string GenerateTempFile(string fileName, string fileExtension)
        {
            // Both parts are required. The extension is appended as given, so it must include the
            // dot.
            if (fileName == null) { throw new ArgumentNullException("fileName"); }
            if(fileExtension == null) { throw new ArgumentNullException("fileExtension"); }

            // Strips every invalid file-name character, so the name cannot add folders or break
            // the path.
            foreach (char c in Path.GetInvalidFileNameChars())
            {
                fileName = fileName.Replace(c.ToString(), string.Empty);
            }

            return Path.GetTempPath() + @"//" + fileName + fileExtension;
        }
    }
}
