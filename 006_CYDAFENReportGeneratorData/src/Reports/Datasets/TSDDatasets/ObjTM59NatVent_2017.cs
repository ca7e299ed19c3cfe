/*
 * Extends the ObjTM52 row with bedroom fields: room use, night occupancy, the limiting hours and
 * the hours over the limiting value.
 */
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TSDCalc;

namespace CYDAFEN.ReportGenerator.Data.Reports.Datasets.TSDDatasets
{
    public class ObjTM59NatVent_2017 : ObjTM52
    {
        public bool IsBedroom { get; set; }
        public string RoomUse { get; set; }
        public int BedroomNightOccupancy { get; set; }
        public int BedroomLimitingHours { get; set; }
        public int BedroomHoursOverLimitingValue { get; set; }
    }
}
