using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using CYDAFEN.Controls;
using TM59Wizard.Other;

namespace TM59Wizard.Data
{
    /// <summary>
    /// The main TBD file that is being operated on.
    /// </summary>
    public static class MainTBD
    {
        /************PUBLIC VARS*************/

        /// <summary>
        /// The zone data dictionary is only created and filled when one specifically calls the ZoneDataDict and the dictionary is null.
        /// </summary>
        public static Dictionary<string, ZoneData> ZoneDataDict { 
            // The first read after setTBD walks every zone through COM, and later reads reuse the
            // cached dictionary until the next setTBD.
            get 
            {
                if (zoneDataDictField == null) getZoneData();
                return zoneDataDictField; 
            }
        }

        /// <summary>
        /// Defaults are built on first read. Zones hold references to these Profiles objects, so
        /// replacing the dictionary leaves zones pointing at the old objects.
        /// </summary>
        public static Dictionary<string, Profiles> ProfilesDict
        {
            get 
            {
                if(profilesDictField == null) generateDefaultProfiles();
                return profilesDictField;
            }
        }

        /// <summary>
        /// To be able to open it in the main application
        /// </summary>
        public static string MainTBDFilePath { get { return mainTBDFilePathField; } }

        /// <summary>
        /// Throws when the model has no weather year, because getLatAndLong throws instead of
        /// leaving the field null.
        /// </summary>
        public static double Latitude
        {
            get
            {
                // HasValue is tested rather than zero, so a site on the equator or the prime
                // meridian is not fetched again on every read.
                if (!latitudeField.HasValue) getLatAndLong();
                return (double)latitudeField;
            }
        }

        public static double Longitude
        {
            get
            {
                if (!longitudeField.HasValue) getLatAndLong();
                return (double)longitudeField;
            }
        }

        /// <summary>
        /// This only becomes false after getZoneData has run, so read ZoneDataDict first or it
        /// reports the value set by setTBD.
        /// </summary>
        public static bool AllZonesOutput { get { return allZonesOutputField; } }

        /// <summary>
        /// Property to get the save path in the SProject folder for the ReoGrid Spreadsheet... not file extension as it is specific to full ReoGrid or lite.
        /// </summary>
        public static string ReoGridSavePath
        {
            get
            {
                string filepath = System.IO.Path.GetDirectoryName(mainTBDFilePathField);
                // Replace swaps every "tbd" in the file name, not just the extension. For example,
                // "mytbd.tbd" becomes "myT59.T59".
                string filename = mainTBDFilePathField.Split(System.IO.Path.DirectorySeparatorChar).Last().Replace("tbd", "T59"); //Not so hard coded...

                // The path has no extension and may point into a TM59Runs folder that does not
                // exist yet.
                return String.Format(@"{0}\TM59Runs\{1}", filepath, filename);
            }
        }

        /// <summary>
        /// Method that is used to set the various elements to a point where the next MainTBD document can be safely opened.
        /// </summary>
        /// <param name="doc"></param>
        /// <param name="filepath"></param>
        /// <returns>A boolean regarding the successful setting of the dictionary variables</returns>
        public static bool setTBD(TBD.TBDDocument doc, string filepath)
        {
            // The previous document is not released here, so call closeTBD before switching
            // documents.
            theTBD = doc;
            mainTBDFilePathField = filepath;

            //Once a new TBD has been opened, several fields need to be nullified so that they can be filled once a new TBD is loaded/set.
            profilesDictField = null;
            // Clearing the caches makes the next read rebuild them from the new document. Without
            // it, zones and profiles from the last file would leak into this one.
            zoneDataDictField = null;

            //Weird nullable as 0 can be a latitude and longitude so they are set to null if the Lat & Long is not generated
            latitudeField = null;
            longitudeField = null;

            // This is reset to true here, and getZoneData can only turn it back to false.
            allZonesOutputField = true; //If any zone doesn't have outputs... the ability to report outputs of the tbd is locked.

            // This always returns true because there is no failure path.
            return true;
        }

        public static void closeTBD()
        {
            // This releases the COM object, but theTBD still holds it, so any later access before
            // setTBD uses a released object.
            FileAccess.ClearCOMObject(theTBD);
        }

        /// <summary>
        /// Method to make a copy of the open/loaded main TBD at a specified file path - with 5 attempts at making the copy if it was not possible.
        /// </summary>
        /// <param name="copyPath"></param>
        /// <exception cref="Exception"></exception>
        public static void copyMainTBD(string copyPath)
        {
            bool doItAgain = true;
            // Five tries in all, with a one-second pause after each of the first four failures, so
            // about 4 seconds of waiting before giving up.
            int attempts = 0; //In case of file access errors, we only allow an additional 4 attempts

            while (doItAgain)
            {
                try
                {
                    // The copy overwrites an existing file at copyPath.
                    System.IO.File.Copy(mainTBDFilePathField, copyPath, true);
                    doItAgain = false;
                }
                catch
                {
                    attempts++;
                    if (attempts > 4)
                    {
                        // The original exception is dropped, so its cause is not part of the
                        // thrown message.
                        throw new Exception(RM.GetString("CopyFileError"));
                    }
                    System.Threading.Thread.Sleep(1000);
                }
            }
        }

        /************PRIVATE VARS*************/

        private static TBD.TBDDocument theTBD = new TBD.TBDDocument();
        /// <summary>
        /// To be able to save T59 CSV tables
        /// </summary>
        private static string mainTBDFilePathField = null;
        private static Dictionary<string, Profiles> profilesDictField = null;
        private static Dictionary<string, ZoneData> zoneDataDictField = null;

        private static double? latitudeField = null;
        private static double? longitudeField = null;
        private static bool allZonesOutputField = true;
        /************PRIVATE FUNCS*************/

        private static void getLatAndLong()
        {
            // GetWeatherYear is called three times, each a separate COM call.
            if (theTBD.Building.GetWeatherYear() != null)
            {
                latitudeField = theTBD.Building.GetWeatherYear().latitude;
                longitudeField = theTBD.Building.GetWeatherYear().longitude;
            }
            else
            {
                throw new Exception(RM.GetString("Error_NoWeatherDataInSourceTBD"));
            }
        }

        /// <summary>
        /// The method will fill the Zone data dictionary with all the zones in the TBD
        /// The method also interacts with one TBD COM Object for each and every zone in the TBD (but not heat balance Zones) which collects the name, floor area and volume and 
        /// creates zone dataset variables that can be used at a later point in the application to read from when using the ZoneDataDict property.
        /// </summary>
        private static void getZoneData()
        {
            // If this throws partway through, the field keeps a partial dictionary and later reads
            // will not rebuild it.
            zoneDataDictField = new Dictionary<string, ZoneData>();

            int i = 0; //THe first Zone index is 0.
            TBD.zone zone;

            while ((zone = theTBD.Building.GetZone(i)) != null)
            {
                // Zones with outputs turned off are left out of the dictionary entirely, even if
                // they are not external, and they mark the whole model as unable to report.
                if(zone.output == 0)
                {
                    allZonesOutputField = false;
                    i++;
                    continue;
                }
                if (zone.external == 0) //Not an external heat balance zone
                {
                    var zoneGUID = zone.GUID;
                    // Add throws on a duplicate GUID.
                    zoneDataDictField.Add(zoneGUID, new ZoneData(zoneGUID, zone.name, zone.floorArea, zone.volume));
                }
                i++;
            }

            // i counts every zone walked, including skipped ones, so this throws only when the
            // model has no zones at all, not when every zone was filtered out.
            if (i == 0) //Zones are numbered from the 0th zone in TBD... if no zones - throw exception.
            {
                // This is a NullReferenceException by choice, so callers catching that type also
                // catch the empty-model case.
                throw new NullReferenceException(RM.GetString("MainTBD_Error_NoZonesInTBD"));
            }
        }

        private static void generateDefaultProfiles()
        {
            // The copy into a mutable Dictionary lets RefreshVersion add kept custom and in-use
            // profiles alongside the read-only defaults.
            profilesDictField = DefaultProfileFactory
                .Create()
                .GetDefaultProfiles()
                .ToDictionary(kv => kv.Key, kv => kv.Value);
        }

        /// <summary>
        /// This method regenerates the default profiles, keeping custom profiles and profiles that are no longer defaults but still used by zones.
        /// </summary>
        internal static void RefreshVersion()
        {
            // This must be read before profilesDictField is overwritten on the next line.
            // Otherwise oldProfiles would be the new defaults.
            Dictionary<string, Profiles> oldProfiles = ProfilesDict;
            // The field is replaced here, so anything that reads ProfilesDict during the prompts
            // below already sees the new defaults.
            Dictionary<string, Profiles> merged = profilesDictField = DefaultProfileFactory.Create().GetDefaultProfiles().ToDictionary(kv => kv.Key, kv => kv.Value);

            // Only custom profiles are merged in this pass. Non-custom profiles that are still in
            // use are handled in the loop below.
            foreach (var kv in oldProfiles.Where(x => x.Value.CustomProfile))
            {
                if (!merged.ContainsKey(kv.Key))
                {
                    merged[kv.Key] = kv.Value;
                    continue;
                }
                // profile exists already, check whether it is different, if it is and answer yes
                if (!CheckProfilesEqual(merged[kv.Key], kv.Value) && System.Windows.Forms.MessageBox.Show(RM.FmtStr("MainTBD_ProfileConflictMessage", kv.Key), RM.GetString("MainTBD_ProfileConflictTitle"), System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) == System.Windows.Forms.DialogResult.Yes)
                {
                    // A custom profile with the same values as the new default keeps the default
                    // object and no question is asked. Only a differing one prompts the user.
                    merged[kv.Key] = kv.Value;
                }
                // otherwise defaults will stand
            }

            // check no longer existing profiles and create warnings
            bool warned = false;
            // Each old profile that is no longer a default but is still assigned to a zone is kept
            // and marked as custom. The warning appears once, however many profiles are kept.
            foreach (var tp in oldProfiles)
            {
                if (merged.ContainsKey(tp.Key) || !ProfileIsUsed(tp.Value)) continue;
                if (!warned)
                {
                    System.Windows.Forms.MessageBox.Show(RM.GetString("MainTBD_HomeOfficeProfileReplacedWarning"), RM.GetString("Warning_Warning"), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning);
                    warned = true;
                }
                // A new object is created, so zones still reference the old instance rather than
                // the one stored in the dictionary.
                merged[tp.Key] = new Profiles(tp.Value.profileName, tp.Value.profileTypeField, tp.Value.ObtainProfile, true);
            }
            profilesDictField = merged;
        }

        private static bool ProfileIsUsed(Profiles value)
        {
            // This builds fresh zones, which have no profiles yet if the cache was empty, so every
            // check then returns false.
            if (zoneDataDictField == null) getZoneData(); // this will definitely populate, trying to avoid getting potential saved profiles
            foreach (var zone in zoneDataDictField.Values)
            {
                // This compares by reference, so a profile with equal values but a different
                // instance counts as unused.
                if (ReferenceEquals(zone.OccupancyProfile, value) || ReferenceEquals(zone.EquipmentProfile, value) || ReferenceEquals(zone.LightingSchedule, value) || ReferenceEquals(zone.VentSchedule, value) || ReferenceEquals(zone.HeatingTheromstat, value) || ReferenceEquals(zone.CoolingThermostat, value)) return true;
            }
            return false;
        }

        private static bool CheckProfilesEqual(Profiles a, Profiles b)
        {
            var pa = a.ObtainProfile;
            var pb = b.ObtainProfile;
            // A null array or a length difference counts as unequal, which makes RefreshVersion
            // prompt the user.
            if (pa == null || pb == null || pa.Length != pb.Length) return false;
            for (int i = 0; i < pa.Length; i++)
            {
                // Exact float equality is used, so 20.0 and 20.000001 count as different.
                if (pa[i] != pb[i]) return false;
            }
            return true;
        }
    }

    /// <summary>
    /// Class used to store a 24 hour profile - whether it is a schedule, thermostat, lighting, or any other time series.
    /// </summary>
    public class Profiles
    {
        /// <summary>
        /// The field to state what type th profile is
        /// </summary>
        public ProfileType profileTypeField = new ProfileType();
        /// <summary>
        /// The profile name.
        /// </summary>
        public string profileName = null;
        /// <summary>
        /// Property to hold the underlying profile array - which holds the hourly values of the defined profile.
        /// </summary>
        public float[] ObtainProfile { get { return profileField; } }
        /// <summary>
        /// The protected field to make sure that during the parsing of the original (or existing) raw profiles that there are only 24 items within it otherwise
        /// There will be an exception thrown at the greater context level (the place at which the profile is being attempted to be parsed).
        /// </summary>
        private float[] profileField = new float[24];
        /// <summary>
        /// The flag is only set through the constructor, and RefreshVersion relies on it to decide
        /// which profiles survive a refresh.
        /// </summary>
        private bool customProfile;

        public bool CustomProfile => customProfile;

        /// <summary>
        /// The constructor means that the profiles can be user defined - or defaults are generated.
        /// </summary>
        /// <param name="Name"></param>
        /// <param name="type"></param>
        /// <param name="potentialProfile"></param>
        /// <param name="isCustom"></param>
        public Profiles(string Name, ProfileType type, float[] potentialProfile, bool isCustom)
        {
            profileName = Name;
            profileTypeField = type;
            customProfile = isCustom;

            // A null array fails here with a NullReferenceException before the length check. An
            // array of any other length, for example 23 or 25 values, throws.
            if (potentialProfile.Length != 24)
            {
                throw new Exception(RM.FmtStr("Exception_CannotCreateProfile", profileName));
            }
            // The caller's array is stored without copying, so later edits to that array change
            // this profile.
            profileField = potentialProfile;
        }
    }

    /// <summary>
    /// Class to hold data for a <i>single zone</i> in a TBD file.
    /// </summary>
    public class ZoneData
    {
        /// <summary>
        /// Based on below enum - we can define different ventilation rates
        /// </summary>
        public enum VentAirFlowUnit
        {
            /// <summary>
            /// ACH means air changes per hour and LS means litres per second. The unit only affects
            /// how Ventilation is read and written.
            /// </summary>
            ACH, LS
        }
        /// <summary>
        /// The GUID of the zone.
        /// </summary>
        public string GUID { get; set; }

        /// <summary>
        /// The name of the zone used for reporting.
        /// </summary>
        public string ZoneName { get; set; }

        /// <summary>
        /// The floor area of the zone.
        /// </summary>
        public float FloorArea { get; set; }

        /// <summary>
        /// The volume of the zome
        /// </summary>
        public float Volume { get; set; }

        /// <summary>
        /// The unit the value of the ventilation rate is being defined in.
        /// </summary>
        public VentAirFlowUnit VentUnit { get; set; }

        /// <summary>
        /// The report that will be generated in the ReoGrid spreadsheet.
        /// </summary>
        public ReportCriteria ReportCriteria { get; set; }

        /// <summary>
        /// The usage of this property
        /// </summary>
        public string ReportCriteriaToString
        {
            get
            {
                switch (ReportCriteria)
                {
                    case ReportCriteria.NatVent:
                        return RM.GetString("CriteriaOptions_NaturalVent");
                    case ReportCriteria.MechVent:
                        return RM.GetString("CriteriaOptions_MechVent");
                    case ReportCriteria.MechCooled:
                        return RM.GetString("CriteriaOptions_MechCooled");
                    case ReportCriteria.Communal:
                        return RM.GetString("CriteriaOptions_Communal");
                    default:
                        // The default branch is only reachable with a value outside the enum, for
                        // example one produced by a cast.
                        return null;
                }
            }
        }

        /// <summary>
        /// New zones start at 2.0 W/m², while infiltration and pipework heat loss start at 0.
        /// </summary>
        double lightingLoadField = 2.0; // predictable default value.

        /// <summary>
        /// The lighting load of the zone in W/m^2.
        /// </summary>
        public double LightingLoad 
        { 
            get 
            {
                return lightingLoadField;
            }
            set
            {
                // A NaN value fails this comparison and throws, the same as a negative value.
                if(value >= 0.0)
                {
                    lightingLoadField = value;
                }
                else
                {
                    throw new Exception(String.Format("A negative lighting load has been input for zone {0}.", ZoneName));
                }
            }
        }

        /// <summary>
        /// Lighting Schedule
        /// </summary>
        public Profiles LightingSchedule { get { return lightingScheduleField; } }

        /// <summary>
        /// Infiltration rate of the room in ACH.
        /// </summary>
        public double Infiltration 
        { 
            get 
            { 
                return infField; 
            } 
            set 
            { 
                if(value >= 0.0)
                {
                    infField = value; 
                }
                else
                {
                    throw new Exception(String.Format("A negative infiltration rate has been input for zone {0}.", ZoneName));
                }
            } 
        }

        double infField;

        /// <summary>
        /// The Field that stores the raw value
        /// </summary>
        double ventFieldACH;

        /// <summary>
        /// The ventilation rate of the room in ACH.
        /// </summary>
        public double Ventilation 
        { 
            get 
            { 
                // The stored value is always in ACH. Changing VentUnit changes how it is read but
                // not the stored number.
                switch(VentUnit)
                {
                    case VentAirFlowUnit.ACH:
                        return ventFieldACH;
                    default:
                        // For example, 0.5 ACH with a volume of 40 gives about 5.56, since it is
                        // multiplied by volume and 1000 and divided by 3600.
                        return ventFieldACH * Volume * 1000.0 / 3600.0; //LS
                }
            }
            set 
            {
                if (value < 0.0) 
                {
                    throw new Exception(String.Format("A negative ventilation rate has been input for zone {0}.", ZoneName));
                }
                switch (VentUnit)
                {
                    case VentAirFlowUnit.ACH:
                        ventFieldACH = value ;
                        break;
                    default:
                        // This is the exact inverse of the getter. A zone with zero volume divides
                        // by zero and stores Infinity or NaN.
                        ventFieldACH = value * 3600.0 / (Volume * 1000);
                        break;
                }
            } 
        }

        /// <summary>
        /// This returns the raw stored value whatever VentUnit is set to.
        /// </summary>
        public double VentilationACH { get { return ventFieldACH; } }

        /// <summary>
        /// Ventilation schedule
        /// </summary>
        public Profiles VentSchedule { get { return ventilationScheduleField; } }

        /// <summary>
        /// The heating thermostat schedule of the zone in C.
        /// </summary>
        public Profiles HeatingTheromstat { get { return heatingScheduleField; } }

        /// <summary>
        /// The cooling thermostat schedule of the zone in C.
        /// </summary>
        public Profiles CoolingThermostat { get { return coolingScheduleField; } }

        /// <summary>
        /// The pipework heat loss of the zone in W/m^3.
        /// </summary>
        public double PipeWorkHeatLoss 
        { 
            get { return heatLossField;} 
            set 
            { 
                if(value >= 0.0) 
                {
                    heatLossField = value; 
                } 
                else
                {

                    throw new Exception(String.Format("A negative Pipework Heatloss value has been input for zone {0}.", ZoneName)); 
                }
            }
        }
        double heatLossField;

        /// <summary>
        /// Occupany profile
        /// </summary>
        public Profiles OccupancyProfile { get { return occProfField; } }
        /// <summary>
        /// Equipmnet profile
        /// </summary>
        public Profiles EquipmentProfile { get { return equipProfileField; } }
        /// <summary>
        /// An array of the equipment profile divided by floor area.
        /// </summary>
        public float[] EquipmentProfileArrayPerFloorArea 
        { 
            get 
            {
                var returnarr = new float[24];
                // The loop always runs 24 times, matching the fixed length that Profiles enforces.
                for (int i = 0; i < returnarr.Count(); i++) 
                {
                    // This throws if no equipment profile has been assigned. A zero floor area
                    // gives Infinity or NaN instead of throwing.
                    returnarr[i] = equipProfileField.ObtainProfile[i] / this.FloorArea;
                }
                return returnarr;
            } 
        }

        /// <summary>
        /// The room type of the zone - generally used for report criteria where different rooms will have different criteria
        /// </summary>
        public RoomType RoomType { get { return roomTypeField; } }

        RoomType roomTypeField = new RoomType();
        Profiles occProfField;
        Profiles equipProfileField;
        Profiles lightingScheduleField = null; //One specific index of the dictionary that refers to the Array of VALUES/DOUBLES.
        Profiles ventilationScheduleField = null; //One specific index of the dictionary that refers to the Array of VALUES/DOUBLES.
        Profiles heatingScheduleField = null; //One specific index of the dictionary that refers to the Array of VALUES/DOUBLES.
        Profiles coolingScheduleField = null; //One specific index of the dictionary that refers to the Array of VALUES/DOUBLES.

        public double? WindSpeed { get; set; }

        public ZoneData(string guid, string zoneName, float floorArea, float volume)
        {
            GUID = guid;
            ZoneName = zoneName;
            FloorArea = floorArea;
            // The wind speed default of 0.1 is set before the volume, though the order does not
            // matter here.
            WindSpeed = 0.1;
            Volume = volume;
        }

        public void setRoomType(string resourceStringRoomType)
        {
            //This selects one room type from the resource string of the room type.

            if (resourceStringRoomType == RM.GetString("RoomTypeOptions_Studio"))
            {
                this.roomTypeField = RoomType.Studio;
            }
            else if (resourceStringRoomType == RM.GetString("RoomTypeOptions_1BedAptLivingRoomKitchen"))
            {
                this.roomTypeField = RoomType.OneBedAptLivingRoomKitchen;
            }
            else if (resourceStringRoomType == RM.GetString("RoomTypeOptions_1BedAptLivingRoom"))
            {
                this.roomTypeField = RoomType.OneBedAptLivingRoom;
            }
            else if (resourceStringRoomType == RM.GetString("RoomTypeOptions_1BedAptKitchen"))
            {
                this.roomTypeField = RoomType.OneBedAptKitchen;
            }
            else if (resourceStringRoomType == RM.GetString("RoomTypeOptions_2BedAptLivingRoomKitchen"))
            {
                this.roomTypeField = RoomType.TwoBedAptLivingRoomKitchen;
            }
            else if (resourceStringRoomType == RM.GetString("RoomTypeOptions_2BedAptLivingRoom"))
            {
                this.roomTypeField = RoomType.TwoBedAptLivingRoom;
            }
            else if (resourceStringRoomType == RM.GetString("RoomTypeOptions_2BedAptKitchen"))
            {
                this.roomTypeField = RoomType.TwoBedAptKitchen;
            }
            else if (resourceStringRoomType == RM.GetString("RoomTypeOptions_3BedAptLivingRoomKitchen"))
            {
                this.roomTypeField = RoomType.ThreeBedAptLivingRoomKitchen;
            }
            else if (resourceStringRoomType == RM.GetString("RoomTypeOptions_3BedAptLivingRoom"))
            {
                this.roomTypeField = RoomType.ThreeBedAptLivingRoom;
            }
            else if (resourceStringRoomType == RM.GetString("RoomTypeOptions_3BedAptKitchen"))
            {
                this.roomTypeField = RoomType.ThreeBedAptKitchen;
            }
            else if (resourceStringRoomType == RM.GetString("RoomTypeOptions_SingleBedroom"))
            {
                this.roomTypeField = RoomType.SingleBedroom;
            }
            else if (resourceStringRoomType == RM.GetString("RoomTypeOptions_DoubleBedroom"))
            {
                this.roomTypeField = RoomType.DoubleBedroom;
            }
            else if (resourceStringRoomType == RM.GetString("RoomTypeOptions_HomeOffice"))
            {
                this.roomTypeField = RoomType.HomeOffice;
            }
            else if (resourceStringRoomType == RM.GetString("RoomTypeOptions_Other"))
            {
                this.roomTypeField = RoomType.Other;
            }
            else
            {
                throw new Exception(RM.FmtStr("Error_UnexpectedRoomType", ZoneName)); //In case user enters rubbish or 'key is not in dict!'
            }

        }

        public void setRoomType(string resourceStringRoomType, string occProf, string equipProf)
        {
            // The room type is set before the profiles are looked up, so a missing profile name
            // still leaves the room type changed.
            setRoomType(resourceStringRoomType);

            if (MainTBD.ProfilesDict.ContainsKey(occProf)) this.occProfField = MainTBD.ProfilesDict[occProf]; else throw new Exception(String.Format("The Profile {0} cannot be found in the profile dictionary.", occProf)); //In case user enters rubbish or 'key is not in dict!'
            if (MainTBD.ProfilesDict.ContainsKey(equipProf)) this.equipProfileField = MainTBD.ProfilesDict[equipProf]; else throw new Exception(String.Format("The Profile {0} cannot be found in the profile dictionary.", equipProf)); //In case user enters rubbish or 'key is not in dict!'
        }

        public void setProfile (string resourceStringScheduleName, ProfileSelect type)
        {
            // The lookup is by key, so custom profiles added to ProfilesDict can be chosen here.
            if (MainTBD.ProfilesDict.ContainsKey(resourceStringScheduleName)) //Check for PROFILE NAME ... to allow user defined profiles.
            {
                //if statements to set corresponding variables with type of schedule if the profile type is correct.
                if (type == ProfileSelect.Lighting && MainTBD.ProfilesDict[resourceStringScheduleName].profileTypeField == ProfileType.Schedule)
                {
                    this.lightingScheduleField = MainTBD.ProfilesDict[resourceStringScheduleName];
                }
                else if (type == ProfileSelect.Ventilation && MainTBD.ProfilesDict[resourceStringScheduleName].profileTypeField == ProfileType.Schedule)
                {
                    this.ventilationScheduleField = MainTBD.ProfilesDict[resourceStringScheduleName];
                }
                else if (type == ProfileSelect.Heating && MainTBD.ProfilesDict[resourceStringScheduleName].profileTypeField == ProfileType.Thermostat)
                {
                    this.heatingScheduleField = MainTBD.ProfilesDict[resourceStringScheduleName];
                }
                else if (type == ProfileSelect.Cooling && MainTBD.ProfilesDict[resourceStringScheduleName].profileTypeField == ProfileType.Thermostat)
                {
                    this.coolingScheduleField = MainTBD.ProfilesDict[resourceStringScheduleName];
                }
                else
                {
                    throw new Exception(RM.FmtStr("Error_ProfileWrongType", resourceStringScheduleName, type.ToString())); //In case user enters rubbish or 'key is not in dict!'
                }
            }
            else
            {
                throw new Exception(RM.FmtStr("Error_UnexpectedProfile", resourceStringScheduleName, ZoneName)); //In case user enters rubbish or 'key is not in dict!'
            }
        }
        /// <summary>
        /// The string of the room type - more versatile/ easier than the enum - enum may need depreciation 
        /// At this point its usage is predominantly just to select the lighting load.
        /// </summary>
        /// <returns></returns>
        /// <exception cref="NotImplementedException"></exception>
        public string GetRoomTypeString()
        {
            switch (this.roomTypeField)
            {
                case RoomType.Studio:
                    return RM.GetString("RoomTypeOptions_Studio");
                case RoomType.OneBedAptLivingRoomKitchen:
                    return RM.GetString("RoomTypeOptions_1BedAptLivingRoomKitchen");
                case RoomType.OneBedAptLivingRoom:
                    return RM.GetString("RoomTypeOptions_1BedAptLivingRoom");
                case RoomType.OneBedAptKitchen:
                    return RM.GetString("RoomTypeOptions_1BedAptKitchen");
                case RoomType.TwoBedAptLivingRoomKitchen:
                    return RM.GetString("RoomTypeOptions_2BedAptLivingRoomKitchen");
                case RoomType.TwoBedAptLivingRoom:
                    return RM.GetString("RoomTypeOptions_2BedAptLivingRoom");
                case RoomType.TwoBedAptKitchen:
                    return RM.GetString("RoomTypeOptions_2BedAptKitchen");
                case RoomType.ThreeBedAptLivingRoomKitchen:
                    return RM.GetString("RoomTypeOptions_3BedAptLivingRoomKitchen");
                case RoomType.ThreeBedAptLivingRoom:
                    return RM.GetString("RoomTypeOptions_3BedAptLivingRoom");
                case RoomType.ThreeBedAptKitchen:
                    return RM.GetString("RoomTypeOptions_3BedAptKitchen");
                case RoomType.SingleBedroom:
                    return RM.GetString("RoomTypeOptions_SingleBedroom");
                case RoomType.DoubleBedroom:
                    return RM.GetString("RoomTypeOptions_DoubleBedroom");
                case RoomType.Other:
                    return RM.GetString("RoomTypeOptions_Other");
                case RoomType.HomeOffice:
                    return RM.GetString("RoomTypeOptions_HomeOffice");
                default:
                    // This is reachable only with a value outside the enum, because every RoomType
                    // member has a case.
                    throw new NotImplementedException("An unaccounted for Room Type Enum has been passed");
            }
        }

        /// <summary>
        /// This returns false at the first hour where heating is above cooling. Equal setpoints are
        /// allowed. It throws if either thermostat has not been assigned.
        /// </summary>
        public bool checkForOverlappingThermostatProfiles(out string errorString)
        {
            for (int hour = 0; hour < 24; hour++)
            {
                if (this.HeatingTheromstat.ObtainProfile[hour] > this.CoolingThermostat.ObtainProfile[hour])
                {
                    // The hour is shown 1-based, so index 0 is reported as hour 1.
                    errorString = RM.FmtStr("ZoneData_OverlappingThermostatError", new[] {(hour+1).ToString(), this.ZoneName, this.HeatingTheromstat.ObtainProfile[hour].ToString(), this.CoolingThermostat.ObtainProfile[hour].ToString()});
                    return false;
                }
            }
            errorString = null;
            return true;
        }
    }
}
