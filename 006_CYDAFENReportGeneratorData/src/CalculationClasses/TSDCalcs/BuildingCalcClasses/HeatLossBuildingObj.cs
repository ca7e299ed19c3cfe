using CYDAFEN.ReportGenerator.Data.ResultExtraction.TSDCalc;
using TSD;
namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.BuildingCalcClasses
{
    /// <summary>
    /// Class object to work out the results for the heatloss calculations
    /// </summary>
    public class HeatLossBuildingObj : TSDBuildingObj
    {
        public HeatLossBuildingObj(BuildingData buildingData) : base(buildingData) 
        {
            // Only building heat loss is registered, so other result variables are not available
            // for day queries.
            this.AddResultVarToStorageDict(TSD.tsdBuildingArray.bldHeatLoss);
        }

        public double[] GetResultsForDay(int day, tsdBuildingArray resultVar)
        {
            return this.getResultsForDay(day, resultVar);
        }
    }
}
