using System.Collections.Generic;
using System.Linq;
using TBD;

namespace CYDAFEN.ReportGenerator.Data.HelperMethods.Extensions
{
    public static class TBDExtensions
    {
        /// <summary>
        /// Gets all building elements in a collection of type buildingElement
        /// </summary>
        /// <param name="building">Building from the TBD file</param>
        /// <returns>Collection of building element objects</returns>
        public static IEnumerable<buildingElement> GetBuildingElements(this Building building)
        {
            buildingElement be;
            // This walk starts at index 0, unlike the 1-based walks in the other extension
            // classes. It stops at the first null element.
            for (int i=0; (be = ((IBuilding)building).GetBuildingElement(i)) != null; i++)
            {
                yield return be;
            }
        }
    }
}
