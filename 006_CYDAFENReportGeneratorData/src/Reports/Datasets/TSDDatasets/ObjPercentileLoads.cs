/*
 * One row of load percentiles for a named zone, covering a chosen load type and the number of
 * hours analysed. Each percentile value is stored in steps of ten, from the 10th to the 100th.
 */
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using TSD;

namespace CYDAFEN.ReportGenerator.Data.Reports.Datasets.TSDDatasets
{
    public class ObjPercentileLoads
    {
        public string Name { get; set; }
        /// <summary>
        /// When not set, the row reports cooling loads.
        /// </summary>
        public tsdZoneArray LoadType { get; set; } = tsdZoneArray.tsdCoolings;
        public int AnalysedHours { get; set; }

        public int ZoneNameOrder { get; set; }

        public string LoadTypeToString => LoadType.ToFullString();

        /// <summary>
        /// Set by the caller; nothing here derives the percentiles from hourly data.
        /// </summary>
        public double The100Percentile { get; set; }
        public double The90Percentile { get; set; }
        public double The80Percentile { get; set; }
        public double The70Percentile { get; set; }
        public double The60Percentile { get; set; }
        public double The50Percentile { get; set; }
        public double The40Percentile { get; set; }
        public double The30Percentile { get; set; }
        public double The20Percentile { get; set; }
        public double The10Percentile { get; set; }
    }
}
