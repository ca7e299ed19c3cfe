/*
 * Wraps a TPD.ZoneLoadGroup, passing name and description straight through and letting callers
 * count, fetch and add zone loads or reach the group's TSD data, with a new wrapper made on every
 * fetch.
 */
using System;
using TPD;
using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc
{
    public class ZoneLoadGroup
    {
        public TPD.ZoneLoadGroup COMZoneLoadGroup
        {
            get;
        }
        
        public string Name
        {
            get { return COMZoneLoadGroup.Name; }
            set { COMZoneLoadGroup.Name = value; }
        }

        public string Description
        {
            get { return COMZoneLoadGroup.Description; }
            set { COMZoneLoadGroup.Description = value; }
        }

        public TSDData GetTSDData()
        {
            return (new TSDData(COMZoneLoadGroup.GetTSDData()));
        }

        public int GetZoneLoadCount()
        {
            return COMZoneLoadGroup.GetZoneLoadCount();
        }

        public void AddZoneLoad(ZoneLoad zLoad)
        {
            // Hands the group the underlying zone taken from the wrapper; a null zLoad throws
            // NullReferenceException when its COMZone is read.
            COMZoneLoadGroup.AddZoneLoad(zLoad.COMZone);
        }

        public ZoneLoad GetZoneLoad(int index)
        {
            // A null from the lookup makes ZoneLoad's constructor throw ArgumentNullException.
            return (new ZoneLoad(COMZoneLoadGroup.GetZoneLoad((object)index)));
        }

        public ZoneLoadGroup(TPD.ZoneLoadGroup zoneLoadGroup)
        {
            COMZoneLoadGroup = zoneLoadGroup ?? throw new ArgumentNullException("zoneLoadGroup");
        }
    }
}
