/*
 * Row holding only a layout identifier.
 */
namespace CYDAFEN.ReportGenerator.Data.Reports.Datasets.TSDDatasets
{
    public class ObjReportLayoutRow
    {
        public int LayoutId { get; set; }
    }
}
