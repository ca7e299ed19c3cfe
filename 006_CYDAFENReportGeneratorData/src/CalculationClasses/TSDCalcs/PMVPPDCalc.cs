/*
 * Computes thermal comfort results for each given zone. The constructor reorders the clothing and
 * air-velocity bounds so lower never exceeds upper, then wraps each zone in a PMVPPDZoneObj keyed
 * by its GUID. RunAssessment walks the simulated days in order, adding each day's results to every
 * zone. It then asks each zone to compute comfort results from the stored bounds, metabolic rate
 * and external work.
 */
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TSDCalc;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using TSD;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
{
    public class PMVPPDCalc : BaseTSDCalc, ITSDCalc
    {
        private Dictionary<string, PMVPPDZoneObj> _m_ReportedZones = new Dictionary<string, PMVPPDZoneObj>();

        public virtual Dictionary<string, PMVPPDZoneObj> ZoneResultsDict { get { return _m_ReportedZones; } }


        public double LowerClo { get; }
        public double UpperClo { get; }
        public double LowerAirVel { get; }
        public double UpperAirVel { get; }
        public double MetRate { get; }
        public double ExtWork { get; }

        public PMVPPDCalc(TSDDocument tsdDoc, List<ZoneData> theZones, double cloLow, double cloUpp, double met, double ext, double airVelLow, double airVelUpp)
            : base(tsdDoc)
        {
            // A null or empty zone list is rejected: for null the null-conditional makes the first
            // test false, and the second test then catches it.
            if (theZones?.Count == 0 || theZones == null) throw new ArgumentNullException("theZones.");
            
            MetRate = met;
            ExtWork = ext;

            // Swapped bounds are accepted and reordered, e.g. cloLow 1.0 and cloUpp 0.5 give
            // LowerClo 0.5 and UpperClo 1.0; equal values are kept as given.
            if (cloLow <= cloUpp)
            {
                LowerClo = cloLow;
                UpperClo = cloUpp;
            }
            else
            {
                LowerClo = cloUpp;
                UpperClo = cloLow;
            }

            if (airVelLow <= airVelUpp)
            {
                LowerAirVel = airVelLow;
                UpperAirVel = airVelUpp;
            }
            else
            {
                LowerAirVel = airVelUpp;
                UpperAirVel = airVelLow;
            }

            foreach (var zData in theZones)
            {
                // Duplicate zone GUIDs make Dictionary.Add throw ArgumentException.
                _m_ReportedZones.Add(zData.zoneGUID, new PMVPPDZoneObj(new ZoneDataAdapter(zData)));
            }           
        }

        public override void RunAssessment(bool runMultiThread)
        {
            if (runMultiThread)
            {
                // Parallel.ForEach returns only after all zones are processed, so days stay in
                // order while zones within one day run concurrently.
                for (int ii = _TSDSimStartDay; ii <= _TSDSimEndDay; ii++)
                {
                    Parallel.ForEach(_m_ReportedZones, (_kvp) =>
                    {
                        _kvp.Value.AddResultsForDay(ii);
                    });

                    Parallel.ForEach(_m_ReportedZones, (_kvp) =>
                    {
                        _kvp.Value.CalculateThermalComfortResults(LowerClo, UpperClo, MetRate, ExtWork, LowerAirVel, UpperAirVel);
                    });
                }
            }
            else
            {
                for (int ii = _TSDSimStartDay; ii <= _TSDSimEndDay; ii++)
                {
                    foreach(var _kvp in _m_ReportedZones)
                    {
                        _kvp.Value.AddResultsForDay(ii);
                    }                        
                }

                foreach(var _kvp in _m_ReportedZones)
                {
                    _kvp.Value.CalculateThermalComfortResults(LowerClo, UpperClo, MetRate, ExtWork, LowerAirVel, UpperAirVel);
                }
            }
        }
    }
}
