using System.Windows.Forms;
using Microsoft.Win32;
using System.Drawing;
using System.Resources;
using System.Linq;
using System;

namespace TM59Wizard.Other
{
    /// <summary>
    /// Access to the localised resources of the application
    /// </summary>
    public static class RM
    {
        // Private fields, to keep track of the current state.
        private static string LangString = null;

        /// <summary>
        /// Retrieves a caption or message from the resource string with the give name.
        /// </summary>
        /// <param name="ResourceName">Name of the string in the resource file</param>
        /// <returns>String from the resource file</returns>
        public static string GetString(string ResourceName)
        {
            return Properties.Resources.ResourceManager.GetString(ResourceName);
        }

        /// <summary>
        /// Gets a string from the resource file and formats it with the given value
        /// </summary>
        public static string FmtStr(string ResourceString, string InsertString1)
        {
            return string.Format(GetString(ResourceString), InsertString1);
        }

        /// <summary>
        /// Gets a string from the resource file and formats it with the given values
        /// </summary>
        public static string FmtStr(string ResourceString, string InsertString1, string InsertString2)
        {
            return string.Format(GetString(ResourceString), InsertString1, InsertString2);
        }

        /// <summary>
        /// Gets a string from the resource file and formats it with the given values
        /// </summary>
        public static string FmtStr(string resourceString, string[] insertArray)
        {
            return string.Format(GetString(resourceString), insertArray);
        }

        /// <summary>
        /// Gets an image from the resource file
        /// </summary>
        public static Image GetImage(string ImageName)
        {
            return Properties.Resources.ResourceManager.GetObject(ImageName) as Image;
        }

        /// <summary>
        /// Returns the culture name of the language selected in the registry
        /// </summary>
        public static string OurLanguage()
        {
            // The language is read from the registry once per process and cached. A change to the
            // setting is only picked up after a restart.
            if (LangString == null)
            {
                int LanguageCode = 0;
                // Load defaults from Registry
                RegistryKey rkADLegSettings = Registry.CurrentUser.CreateSubKey("Software\\CYDAFEN\\TasManager\\Language");
                if ((rkADLegSettings != null))
                {
                    // The cast to int throws if the stored value is not a DWORD.
                    LanguageCode = ((int)(rkADLegSettings.GetValue("Language", 0)));
                }

                // Only the low byte is compared, so sublanguage bits above it are ignored. For
                // example, 0x0809 and 0x0409 both give 9 and map to en-GB.
                switch ((LanguageCode & 0xff))
                {
                    case 4: //Prim Lang = P_R_C
                        LangString = "zh-CHS";
                        break;
                    case 9: //Prim Lang = P_I_E
                        LangString = "en-GB";
                        break;
                    case 7: //Prim Lang = P_G
                        LangString = "de-DE";
                        break;
                    case 25: //Prim Lang = P_R_U
                        LangString = "ru-RU";
                        break;
                    case 16: //Prim Lang = P_I
                        LangString = "it-IT";
                        break;
                    default: //No match found so default to what we shipped with.
                        LangString = "en-GB";
                        break;
                }
            }

            return LangString;
        }
    }
}
