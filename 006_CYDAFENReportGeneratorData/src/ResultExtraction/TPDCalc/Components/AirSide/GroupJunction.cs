/*
 * Wraps a TPD group junction as an ordinary air-side Junction by casting it to TPD.Junction, so it
 * shares the junction's result list, column lookup and refusal of a primary collection.
 */
using TPD;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
{
    public class GroupJunction : Junction
    {
        public GroupJunction(TPD.GroupJunction junction) : base((TPD.Junction)junction) { }
    }
}
