/*
 * One day's row of adaptive temperature values: the Theta_ed, Theta_rm, Theta_max and Theta_upp
 * figures, keyed by a day label.
 */
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TSDCalc;

namespace CYDAFEN.ReportGenerator.Data.Reports.Datasets.TSDDatasets
{
    public class ObjTM52AdaptiveTemp
    {
        public string Day { get; set; }
        public double Theta_ed { get; set; }
        public double Theta_rm { get; set; }
        public double Theta_max { get; set; }
        public double Theta_upp { get; set; }
    }
}
