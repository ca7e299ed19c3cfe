/*
 * Abstracts a TSD zone: its identity, floor area and volume, daily results looked up by array key,
 * and indexed surface data.
 */
namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
{
    public interface IZoneDataAdapter
    {
        string name { get; set; }

        string zoneGUID { get; set; }

        double floorArea { get; }

        double volume { get; }

        float[] GetDailyZoneResult(int day, TSD.tsdZoneArray key);

        TSD.SurfaceData GetSurfaceData(int i);


    }
}
