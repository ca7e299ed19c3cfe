/*
 * Wraps a TSD document so calculations can read its TBD file path and an annual building result as
 * a zero-based double array.
 */
using TSD;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
{
    public class TSDDocAdapter : ITSDDocAdapter
    {
        private TSDDocument _doc;

        public TSDDocAdapter(TSDDocument doc)
        {
            _doc = doc ?? throw new System.ArgumentNullException(nameof(doc), "TSD Document cannot be null.");
        }

        public string TBDPath
        {
            get => _doc.SimulationData.buildingPath;
        }

        public double[] GetBuildingArray(int param)
        {
            System.Array data = (System.Array)_doc.SimulationData.GetBuildingData().GetAnnualBuildingResult(param);
            double[] dataDbl = new double[8760];
            // Reads source indices 1 to 8760 (365 × 24) into slots 0 to 8759, unboxing each
            // element as float.
            for (int i = 1; i <= 8760; i++)
            {
                dataDbl[i-1] = (float)data.GetValue(i);
            }
            return dataDbl;
        }

    }
}
