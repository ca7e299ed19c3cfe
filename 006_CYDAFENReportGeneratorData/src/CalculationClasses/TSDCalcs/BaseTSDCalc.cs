/*
 * Shared base for the TSD calculations. The constructor captures the document and its simulated
 * day range, and refuses a document whose range fails the day check. Derived classes call
 * BaseRunAssessment to feed every zone object one day at a time. Days run in ascending order from
 * the first to the last simulated day inclusive, and all zones finish a day before the next day
 * starts.
 */
using System.Collections.Generic;
using System.Threading.Tasks;
using TSD;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TSDCalc;
using static CYDAFEN.ReportGenerator.Data.HelperMethods.TSDChecks;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
{
    public abstract class BaseTSDCalc : ITSDCalc
    {
        protected TSDDocument _TSDDoc;
        /// <summary>
        /// Protected and writable so a derived constructor can narrow the range before assessment
        /// runs, as PercentileLoadsCalc does.
        /// </summary>
        protected int _TSDSimStartDay;
        protected int _TSDSimEndDay;
        public BaseTSDCalc(TSDDocument tsdDoc)
        {
            _TSDDoc = tsdDoc ?? throw new System.ArgumentNullException(nameof(tsdDoc));
            var simData = _TSDDoc.SimulationData;
            _TSDSimStartDay = simData.firstDay;
            _TSDSimEndDay = simData.lastDay;

            if (!ValidTSDStartAndEndDay(_TSDSimStartDay, _TSDSimEndDay))
            {
                throw new System.Exception("TSD file does not contain simulation data");
            }
        }

        public abstract void RunAssessment(bool runMultiThreaded);
        protected void BaseRunAssessment<T>(bool runMultiThreaded, Dictionary<string, T> ZoneResultsDict) where T : TSDZoneObj
        {
            if (runMultiThreaded)
            {
                for (int ii = _TSDSimStartDay; ii <= _TSDSimEndDay; ii++)
                {
                    Parallel.ForEach(ZoneResultsDict, (_kvp) =>
                    {
                        _kvp.Value.AddResultsForDay(ii);
                    });
                }
            }
            else
            {
                for (int ii = _TSDSimStartDay; ii <= _TSDSimEndDay; ii++)
                {
                    foreach(var _kvp in ZoneResultsDict)
                    {
                        _kvp.Value.AddResultsForDay(ii);
                    }                        
                }
            }
        }
    }
}
