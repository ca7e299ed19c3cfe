/*
 * Lets TAS3D zones act as dictionary keys by GUID: two ZoneWrapper instances are equal and hash
 * alike whenever their zones' GUID strings match, even for different zone objects. ZoneSetWrapper
 * only holds a zone set and keeps default reference equality.
 */
using TAS3D;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.Tas3DCalcs
{
    public class ZoneWrapper
    {
        public Zone OriginalZone { get; }

        public ZoneWrapper(Zone zone)
        {
            OriginalZone = zone;
        }

        public override int GetHashCode()
        {
            return OriginalZone.GUID.GetHashCode();
        }

        public override bool Equals(object obj)
        {
            var other = obj as ZoneWrapper;
            return other != null && other.OriginalZone.GUID == OriginalZone.GUID;
        }
    }

    public class ZoneSetWrapper
    {
        public zoneSet OriginalZoneSet { get; }

        public ZoneSetWrapper(zoneSet zoneSet)
        {
            OriginalZoneSet = zoneSet;
        }
    }
}
