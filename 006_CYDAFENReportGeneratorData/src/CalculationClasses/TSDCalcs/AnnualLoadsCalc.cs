using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TSDCalc;
using System;
using System.Collections.Generic;
using TSD;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
{
    /// <summary>
    /// This extraction class allows the sum of the result at each time step across the given list of zones/result parameters.
    /// To calculate total cooling display: use resultVarsToSum =  {tsdZoneHourlyRadiantSystemCooling, tsdZoneHourlyConvectiveSystemCooling, tsdZoneHourlyLatentSystemCooling};
    /// To calculate total heating display: use resultVarsToSum =  {tsdZoneHourlyRadiantSystemHeating, tsdZoneHourlyConvectiveSystemHeating };
    /// </summary>
    public class AnnualLoadsCalc : BaseTSDCalc, ITSDCalc
    {
        /// <summary>
        /// Results are keyed by zone GUID. A duplicate GUID in the input list makes Add throw.
        /// </summary>
        public Dictionary<string, AnnualLoadsZoneObj> ZoneResultsDict { get { return _m_ReportedZones; } }

        private Dictionary<string, AnnualLoadsZoneObj> _m_ReportedZones = new Dictionary<string, AnnualLoadsZoneObj>();
        /// <summary>
        /// Rejects a null or empty zone list and a null or empty list of result variables. Each
        /// zone object is given the simulation day range read by the base class.
        /// </summary>
        public AnnualLoadsCalc(TSDDocument tsdDoc, List<ZoneData> theZones, List<tsdZoneArray> resultVarsToSum) : base(tsdDoc)
        {
            if (theZones?.Count == 0 || theZones == null) throw new ArgumentNullException(nameof(theZones));
            if (resultVarsToSum == null || resultVarsToSum.Count == 0) throw new ArgumentNullException(nameof(resultVarsToSum));

            foreach (var theZone in theZones)
            {
                _m_ReportedZones.Add(theZone.zoneGUID, new AnnualLoadsZoneObj(new ZoneDataAdapter(theZone), resultVarsToSum, _TSDSimStartDay, _TSDSimEndDay));
            }           
        }

        public override void RunAssessment(bool runMultiThread)
        {
            // Days are processed in order. Within each day, zones may run in parallel.
            BaseRunAssessment(runMultiThread, _m_ReportedZones);
        }
    }
}
