/*
 * Exposes a TPD.TSDData through properties and methods that read from or write to it directly,
 * with no state of its own. Collections are reached by count and index. Each lookup wraps the
 * returned item in a new ZoneLoad, ZoneLoadGroup or EnergyCentre, so two calls for the same item
 * give two distinct wrappers. A lookup that yields null throws in the wrapper's constructor,
 * except for the guid lookup, which returns null.
 */
using System;
using TPD;
using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    public class TSDData
    {
        /// <summary>
        /// Set only by the constructor, which rejects null, so every member can use it without a
        /// check.
        /// </summary>
        private TPD.TSDData COMTSData
        {
            get;
        }

        public string FileName
        {
            get { return COMTSData.FileName; }
            set { COMTSData.FileName = value; }
        }

        public string BuildingName
        {
            get { return COMTSData.BuildingName; }
            set { COMTSData.BuildingName = value; }
        }

        public int StartDay
        {
            get { return COMTSData.StartDay; }
            set { COMTSData.StartDay = value; }
        }

        public int EndDay
        {
            get { return COMTSData.EndDay; }
            set { COMTSData.EndDay = value; }
        }

        public string TSDPath
        {
            get { return COMTSData.TSDPath; }
            set { COMTSData.TSDPath = value; }
        }

        public string TBDPath
        {
            get { return COMTSData.TBDPath; }
            set { COMTSData.TBDPath = value; }
        }

        public int GetZoneLoadCount()
        {
            return COMTSData.GetZoneLoadCount();
        }

        public int GetZoneLoadGroupCount()
        {
            return COMTSData.GetZoneLoadGroupCount();
        }

        public ZoneLoad GetZoneLoad(int index)
        {
            // The index is passed boxed as object; the result is wrapped without a null test, so a
            // null makes ZoneLoad's constructor throw ArgumentNullException.
            return (new ZoneLoad(COMTSData.GetZoneLoad((object)index)));
        }

        public ZoneLoad GetZoneLoadForGuid(string guid)
        {
            // The guid lookup runs twice: once to return null for an unmatched guid, and again to
            // get the zone that is wrapped.
            if(COMTSData.GetZoneLoadForGuid(guid) == null)
                return null;
            return new ZoneLoad(COMTSData.GetZoneLoadForGuid(guid));
        }

        public ZoneLoadGroup GetZoneLoadGroup(int index)
        {
            return (new ZoneLoadGroup(COMTSData.GetZoneLoadGroup((object)index)));
        }

        public ZoneLoadGroup AddZoneLoadGroup(string name)
        {
            // A null name is stopped here, before it reaches the underlying call.
            if (name == null)
                throw new ArgumentNullException("name");
            return (new ZoneLoadGroup(COMTSData.AddZoneLoadGroup(name)));
        }

        public void FixTSDPath(string newpath)
        {
            COMTSData.FixTSDPath(newpath);
        }

        public EnergyCentre GetEnergyCentre()
        {
            return (new EnergyCentre(COMTSData.GetEnergyCentre()));
        }

        public TSDData(TPD.TSDData data)
        {
            // A null data throws ArgumentNullException, so the wrapper never holds null.
            COMTSData = data ?? throw new ArgumentNullException("data");
        }
    }
}
