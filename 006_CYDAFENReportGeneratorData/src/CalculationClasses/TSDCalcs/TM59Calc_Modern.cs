/*
 * Coordinates a TM59 overheating run over zone contexts that each carry their own assessment
 * strategy. RunAssessment derives adaptive weather data from a building-wide annual array. It
 * publishes the daily mean dry bulb, the running mean and the first zone's maximum acceptable
 * temperatures, then feeds every zone days 1 to 365 in order. Last, each zone calculates with the
 * shared comfort temperatures and a config built from its concrete context type. Zones are also
 * indexed by GUID string for lookup.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using TSD;
using System.Threading.Tasks;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59Assessments;

using Ping = CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59;
using static CYDAFEN.ReportGenerator.Data.HelperMethods.TSDChecks;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59Assessments;
using CYDAFEN.ReportGenerator.Data.HelperMethods;


namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
{
    public class TM59Calc_Modern
    {
        public double[] DailyAvgDryBulb { get; internal set; }
        public double[] DailyMaxAcceptTemp { get; internal set; }
        public double[] DailyExtRunningMean { get; internal set; }

        public string TBDPath { get; set; }

        public Dictionary<string, TM59ZoneObjContextBase> ZoneResultsDict { get { return _zoneDict; } }

        private readonly Dictionary<string, TM59ZoneObjContextBase> _zoneDict = new Dictionary<string, TM59ZoneObjContextBase>();
        private readonly ITSDDocAdapter _doc;
        private readonly List<TM59ZoneObjContextBase> _zones;


        public TM59Calc_Modern(ITSDDocAdapter doc, List<TM59ZoneObjContextBase> zones)
        {
            _doc = doc;
            _zones = zones;


            TBDPath = doc.TBDPath;

            foreach (var zone in zones)
            {
                // The indexer overwrites, so zones sharing a GUID leave only the last one in the
                // dictionary while _zones still holds all of them.
                _zoneDict[zone.GUID.ToString()] = zone;
            }
        }


        // This is a "pass-thorugh" class to calcualte the comfort temp
        // based on TM59:2026 and TM52 criteria
        public void RunAssessment(bool multiThread)
        {
            // Determine mode
            bool use2026 = _zones.Any(z => z.AssessmentStrategy is TM59Assessment2026);

            // This is the same test as use2026: both flags are true when at least one zone uses
            // the 2026 strategy, which switches on the last-8-days and clamped running mean
            // options of the weather calculation.
            bool calculateAdaptiveOverheatCriteria = _zones.Any(z => z.AssessmentStrategy is TM59Assessment2026);



            // Always calculate weather data
            AdaptiveWeatherData weatherData = CalculateBaseMaxTempArray(
                _doc.GetBuildingArray(2),
                use2026,
                calculateAdaptiveOverheatCriteria);



            DailyAvgDryBulb = weatherData.AvgDryBulb;
            // Taken from the first zone's strategy and category only, so an empty zone list throws
            // InvalidOperationException here.
            DailyMaxAcceptTemp = _zones.First()
                .AssessmentStrategy
                .CalculateMaxAcceptableTempArray(
                    weatherData.ComfortTemp,
                    _zones.First().Category);
            DailyExtRunningMean = weatherData.RunningMeanTemp;



            // Run assessment per day
            for (int day = 1; day <= 365; day++)
            {
                if (multiThread)
                {
                    Parallel.ForEach(_zones, z => z.AddResultsForDay(day));
                }
                else
                {
                    foreach (var z in _zones)
                        z.AddResultsForDay(day);
                }
            }

            // Final run: call Calculate on each zone, passing shared weather data
            foreach (var zone in _zones)
            {
                TM59AssessmentConfig config;
                // A 2026 context also passes its ceiling fan speed. Any other context type throws
                // InvalidOperationException, after all days have already been added.
                if (zone is TM59ZoneObjContext2026 z26)
                {
                    config = new TM59AssessmentConfig2026(z26.Category, z26.CeilingFanSpeed);
                }
                else if (zone is TM59ZoneObjContext2017 z17)
                {
                    config = new TM59AssessmentConfig2017(z17.Category);
                }
                else
                {
                    throw new InvalidOperationException("Unsupported zone context type.");
                }

                zone.Calculate(weatherData.ComfortTemp, config);

            }
        }
        private AdaptiveWeatherData CalculateBaseMaxTempArray(double[] dbt, bool useLast8DaysMethod, bool clampRunningMeanTemp)
        {
            return WeatherCalculations.CalculateAdaptiveWeatherDataFromDryBulb(dbt, useLast8DaysMethod, clampRunningMeanTemp);
        }

    }


}
