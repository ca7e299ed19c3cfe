/*
 * Runs a year-long adaptive overheating assessment over a set of zones, with the per-zone work
 * done by TM59ZoneObj_2017. The constructor checks that the TSD document covers days 1 to 365 and
 * registers one zone object per argument, keyed by zone GUID. RunAssessment then computes adaptive
 * weather data and feeds every zone its results day by day. Finally it asks each zone to evaluate
 * overheating against _m_MaxTemp. Days are always processed in order; the multithreaded path only
 * runs zones in parallel within a day.
 */
using CYDAFEN.ReportGenerator.Data.ArgClasses;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TSDCalc;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using TSD;

#nullable enable
namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
{
    public class TM59Calc_2017 : TM52Calc
    {
        public override void RunAssessment(bool runMultiThread)
        {
            CalculateAdaptiveWeatherData();
            // Both branches do the same work. In the parallel one, each day's Parallel.ForEach
            // finishes before the next day starts, so every zone still receives days 1 to 365 in
            // order.
            if (runMultiThread)
            {
                for (int day = 1; day < 366; day++)
                {
                    Parallel.ForEach(_m_ReportedZones, kvp => kvp.Value.AddResultsForDay(day));
                }
                // The cast relies on every reported zone having been added as TM59ZoneObj_2017,
                // which is what the constructor adds.
                Parallel.ForEach(_m_ReportedZones, kvp => ((TM59ZoneObj_2017)kvp.Value).CalculateAdaptOverheatResults(_m_MaxTemp));
            }
            else
            {
                for (int day = 1; day < 366; day++)
                {
                    foreach (KeyValuePair<string, TSDZoneObj> kvp in _m_ReportedZones)
                    {
                        kvp.Value.AddResultsForDay(day);
                    }
                }

                foreach (KeyValuePair<string, TSDZoneObj> kvp in _m_ReportedZones)
                {
                    ((TM59ZoneObj_2017)kvp.Value).CalculateAdaptOverheatResults(_m_MaxTemp);
                }
            }
        }

        public TM59Calc_2017(TSDDocument tsdDoc, List<TM59Args> theZones, AdaptiveOverheatBuildingCat cat, bool calculateAdditionalTM52Criteria)
        {
            // A null list and an empty list both raise ArgumentNullException.
            if (theZones?.Count == 0 || theZones == null) { throw new ArgumentNullException(nameof(theZones)); }

            _m_TSDDoc = tsdDoc ?? throw new ArgumentNullException(nameof(tsdDoc));

            int firstDay = tsdDoc.SimulationData.firstDay;
            int lastDay = tsdDoc.SimulationData.lastDay;

            // Partial-year simulations are rejected: firstDay must be 1 or less and lastDay 365 or
            // more, so a run covering days 1 to 200 throws here.
            if (firstDay > 1 || lastDay < 365)
            {
                throw new Exception(
                    "The TSD file does not contain data for the period, day 1 to 365. The TSD file must contain simulation data for this whole period for a TM59 calculation to be carried out."
                );
            }

            _m_BuildingCat = cat;

            foreach (TM59Args currArgs in theZones)
            {
                _m_ReportedZones.Add(currArgs.TSDZone.zoneGUID, new TM59ZoneObj_2017(currArgs, calculateAdditionalTM52Criteria));
            }
        }
    }
}
