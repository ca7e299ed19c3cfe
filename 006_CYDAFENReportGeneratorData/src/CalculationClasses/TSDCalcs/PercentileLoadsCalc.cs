/*
 * Collects one result parameter per zone over the overlap of the simulated days and a requested
 * day window, optionally limited to occupied hours, using the shared day-by-zone loop of the base
 * class.
 */
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses;
using System;
using System.Collections.Generic;
using TSD;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
{
    public class PercentileLoadsCalc : BaseTSDCalc, ITSDCalc
    {
        public Dictionary<string, PercentileLoadsZoneObj> ZoneResultsDict {get;} = new Dictionary <string, PercentileLoadsZoneObj>();
               
        public PercentileLoadsCalc(TSDDocument tsdDoc, List<ZoneData> theZones, tsdZoneArray resultParam, int startDay, int endDay, bool analyseOccHoursOnly)
            : base(tsdDoc)
        {
            if (theZones?.Count == 0 || theZones == null) throw new System.ArgumentNullException(nameof(theZones));

            // Narrows the inherited range to the overlap: simulated 1–365 and requested 121–273
            // give 121–273; if start ends up after end, no day is processed.
            if (_TSDSimStartDay < startDay) _TSDSimStartDay = startDay;
            if (_TSDSimEndDay > endDay) _TSDSimEndDay = endDay;


            foreach (var zData in theZones)
            {
                ZoneResultsDict.Add(zData.zoneGUID, new PercentileLoadsZoneObj(new ZoneDataAdapter(zData), resultParam, _TSDSimStartDay, _TSDSimEndDay, analyseOccHoursOnly));
            }
        }

        public override void RunAssessment(bool runMultiThreaded)
        {
            BaseRunAssessment(runMultiThreaded, this.ZoneResultsDict);
        }
    }
}
