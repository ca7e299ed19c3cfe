using System.Collections.Generic;
using System.Linq;
using TSD;

namespace CYDAFEN.ReportGenerator.Data.HelperMethods.Extensions
{
    public static class TSDExtensions
    {

        /// <summary>
        /// Gets all zone datas IN A COLLECTION OF TYPE ZoneData
        /// </summary>
        /// <param name="buildingData">Building data from a TSD simulation</param>
        /// <returns>Collection of type ZoneData</returns>
        public static IEnumerable<ZoneData> GetZoneDatas(this BuildingData buildingData)
        {
            ZoneData zd;
            // Zone data is read from index 1 upward until GetZoneData returns null. The sequence
            // is lazy and re-queries on every enumeration.
            for(int i=1; (zd = ((IBuildingData)buildingData).GetZoneData(i)) != null; i++)
            {
                yield return zd;
            }
        }

        public static IEnumerable<ZoneDataGroup> GetZoneDataGroups(this SimulationData simdata)
        {
            ZoneDataGroup zdg;
            // Zone data groups are walked from index 1 and stop at the first null group.
            for (int i = 1; (zdg = ((ISimulationData)(simdata)).GetZoneDataGroup(i)) != null; i++)
            {
                yield return zdg;
            }
        }
    }
}
