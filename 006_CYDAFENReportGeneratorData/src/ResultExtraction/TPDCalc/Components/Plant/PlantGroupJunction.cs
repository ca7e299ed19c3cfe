/*
 * Wraps a COM plant group junction by casting it to a plant junction, so it reuses PlantJunction
 * behaviour and reports the PlantJunction component type.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant
{
    public class PlantGroupJunction : PlantJunction
    {
        public PlantGroupJunction(TPD.PlantGroupJunction comComponent) : base((TPD.PlantJunction)comComponent)
        {

        }
    }
}
