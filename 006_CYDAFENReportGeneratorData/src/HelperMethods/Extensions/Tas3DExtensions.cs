/*
 * Wraps the Tas 3D object model's 1-based indexed getters as lazy sequences of daylight
 * calculations, zones and zone sets. Each method asks for index 1, then 2, 3 and so on, and yields
 * results until a getter returns null.
 */
using System.Collections.Generic;
using TAS3D;

namespace CYDAFEN.ReportGenerator.Data.HelperMethods.Extensions
{
    public static class Tas3DExtensions
    {
        public static IEnumerable<ILW_Calculation> GetAllDaylightCalculations(this T3DDocument doc)
        {
            ILW_Calculation lwcalc;
            // The first null ends the sequence, and each new enumeration queries the document
            // again from index 1.
            for (int i = 1; (lwcalc = ((ITAS3D)doc).GetDaylightCalculation(i)) != null; i++)
            {
                yield return lwcalc;
            }
        }

        public static IEnumerable<Zone> GetAllZones(this Building building)
        {
            Zone zone;
            for (int i = 1; (zone = ((IBuilding)building).GetZone(i)) != null; i++)
            {
                yield return zone;
            }
        }

        public static IEnumerable<zoneSet> GetAllZoneSets(this Building building)
        {
            zoneSet zoneSet;
            for (int i = 1; (zoneSet = ((IBuilding)building).GetZoneSet(i)) != null; i++)
            {
                yield return zoneSet;
            }
        }

        /// <summary>
        /// Walks the indexes the same way as the building overload, but over the zones inside one
        /// zone set.
        /// </summary>
        public static IEnumerable<Zone> GetAllZones(this zoneSet zoneSet)
        {
            Zone zone;
            for (int i = 1; (zone = ((IZoneSet)zoneSet).GetZone(i)) != null; i++)
            {
                yield return zone;
            }
        }
    }
}
