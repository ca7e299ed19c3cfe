/*
 * Derives hourly PMV and PPD for a zone from its stored air temperature, radiant temperature,
 * humidity and occupancy results, then reports their extremes. The constructor registers those
 * four result series, and CalculateThermalComfortResults fills the two 8760-hour arrays. The peak
 * properties then scan those arrays lazily on first read and cache what they find.
 * CalculateThermalComfortResults must therefore run before any peak property is read, because
 * cached peaks are never recomputed afterwards.
 */
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using TSD;
using System;
using System.Runtime.CompilerServices;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses
{
    /// <summary>
    /// A Zone Calc object for working out PMV/PPD
    /// </summary>
    public class PMVPPDZoneObj : ResultExtraction.TSDCalc.TSDZoneObj
    {
        /// <summary>
        /// One entry per hour of the year. Unoccupied hours hold double.MinValue as a marker that
        /// both peak scans skip.
        /// </summary>
        private double[] pmvArray = new double[8760];
        private double[] ppdArray = new double[8760];


        /// <summary>
        /// Null until the first read of a matching property. A single scan fills all four PMV
        /// fields at once, or both PPD fields, so later reads just return the cached values.
        /// </summary>
        private double? _m_worstPMV;
        private double? _m_bestPMV;
        private double? _m_lowestPMV;
        private double? _m_highestPMV;
        private double? _m_lowestPPD;
        private double? _m_highestPPD;

        public double WorstPMV
        {
            get
            {
                if (_m_worstPMV == null)
                {
                    CalculatePMVPeaks();
                }
                return _m_worstPMV.Value;
            }
        }

        public double BestPMV
        {
            get
            {
                if (_m_bestPMV == null)
                {
                    CalculatePMVPeaks();
                }
                return _m_bestPMV.Value;
            }
        }

        public double LowestPMV
        {
            get
            {
                if (_m_lowestPMV == null)
                {
                    CalculatePMVPeaks();
                }
                return _m_lowestPMV.Value;
            }
        }

        public double HighestPMV
        {
            get
            {
                if (_m_highestPMV == null)
                {
                    CalculatePMVPeaks();
                }
                return _m_highestPMV.Value;
            }
        }

        public double LowestPPD
        {
            get
            {
                if (_m_lowestPPD == null)
                {
                    CalculatePPDMinandMax();
                }
                return _m_lowestPPD.Value;
            }
        }

        public double HighestPPD
        {
            get
            {
                if (_m_highestPPD == null)
                {
                    CalculatePPDMinandMax();
                }
                return _m_highestPPD.Value;
            }
        }

        public PMVPPDZoneObj(IZoneDataAdapter tsdZone) : base(tsdZone)
        {
            AddResultVarToStorageDict(tsdZoneArray.zonAirTemp);
            AddResultVarToStorageDict(tsdZoneArray.zonRadTemp);
            AddResultVarToStorageDict(tsdZoneArray.zonRH);
            AddResultVarToStorageDict(tsdZoneArray.zonOccPeople);
        }

        /// <summary>
        /// For each occupied hour, two bounding cases are evaluated: low clothing with the upper
        /// air speed, and upper clothing with the lower air speed. Both use the same humidity term,
        /// built from RH and air temperature.
        /// </summary>
        public void CalculateThermalComfortResults(double cloLow, double cloUpp, double met, double ext, double airVelLow, double airVelUpp)
        {
            for (int i = 0; i < 8760; ++i)
            {
                if (_m_zoneResults[TSD.tsdZoneArray.zonOccPeople].Results[i] > 0)
                {
                    double ta = _m_zoneResults[tsdZoneArray.zonAirTemp].Results[i];
                    double trad = _m_zoneResults[tsdZoneArray.zonRadTemp].Results[i];
                    double rh = _m_zoneResults[tsdZoneArray.zonRH].Results[i];
                    double vp = rh * 10 * AirCalcs.SVP(ta);

                    double pmv1 = HelperMethods.PMVandPPD.PMV(cloLow, met, ext, ta, trad, airVelUpp, vp);
                    double pmv2 = HelperMethods.PMVandPPD.PMV(cloUpp, met, ext, ta, trad, airVelLow, vp);

                    // Keeps whichever PMV lies closer to neutral, and ties go to pmv1. For
                    // example, pmv1 = 0.8 and pmv2 = -0.4 stores -0.4 and the PPD of -0.4.
                    if (Math.Abs(pmv1) <= Math.Abs(pmv2))
                    {
                        pmvArray[i] = pmv1;
                        ppdArray[i] = HelperMethods.PMVandPPD.PPD(pmv1);
                    }
                    else
                    {
                        pmvArray[i] = pmv2;
                        ppdArray[i] = HelperMethods.PMVandPPD.PPD(pmv2);
                    }
                }
                else
                {
                    pmvArray[i] = double.MinValue;
                    ppdArray[i] = double.MinValue;
                }
            }
        }
        /// <summary>
        /// The seeds are returned unchanged when no hour is occupied: worst 0, best 3, highest -3,
        /// lowest 3. For occupied hours of -0.5, 0.2 and 1.1 the results are worst 1.1 (largest
        /// magnitude), best 0.2 (smallest magnitude), highest 1.1 and lowest -0.5.
        /// </summary>
        private void CalculatePMVPeaks()
        {
            double worstPMV = 0;
            double bestPMV = 3;
            double highestPMV = -3;
            double lowestPMV = 3;

            for (int i = 0; i < 8760; i++)
            {
                if (pmvArray[i] != double.MinValue)
                {
                    // The comparison is strict, so equal magnitudes keep the earlier hour and its
                    // sign. With -1.1 followed by 1.1, worst stays -1.1.
                    if (Math.Abs(pmvArray[i]) > Math.Abs(worstPMV))
                    {
                        worstPMV = pmvArray[i];
                    }
                    if (Math.Abs(pmvArray[i]) < Math.Abs(bestPMV))
                    {
                        bestPMV = pmvArray[i];
                    }
                    if (pmvArray[i] > highestPMV)
                    {
                        highestPMV = pmvArray[i];
                    }
                    if (pmvArray[i] < lowestPMV)
                    {
                        lowestPMV = pmvArray[i];
                    }
                }
            }

            _m_worstPMV = worstPMV;
            _m_bestPMV = bestPMV;
            _m_highestPMV = highestPMV;
            _m_lowestPMV = lowestPMV;
        }

        /// <summary>
        /// The seeds 0 and 100 are returned unchanged when no hour is occupied. Otherwise they are
        /// replaced by the occupied-hour values that exceed or undercut them.
        /// </summary>
        private void CalculatePPDMinandMax()
        {
            double highestPPD = 0;
            double lowestPPD = 100;


            for (int i = 0; i < 8760; i++)
            {
                if (ppdArray[i] != double.MinValue)
                {
                    if (ppdArray[i] > highestPPD)
                    {
                        highestPPD = ppdArray[i];
                    }
                    if (ppdArray[i] < lowestPPD)
                    {
                        lowestPPD = ppdArray[i];
                    }
                }
            }

            _m_highestPPD = highestPPD;
            _m_lowestPPD = lowestPPD;
        }
    }
}
