/*
 * Turns daylight calculation results into per-zone lux and daylight factor statistics.
 * CalculateDaylightStatistics walks each calculation in the args, reads each zone's lux grid,
 * converts every point to a factor against the calculation's ground lux, and collects one result
 * per zone under a single group per calculation. The private helpers map zones to zone sets or
 * list zones by walking the document's 1-based indices until a lookup returns null.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using CYDAFEN.ReportGenerator.Data.HelperMethods.Extensions;
using TAS3D;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.Tas3DCalcs
{
    public static class DaylightCalculations
    {
        /// <summary>
        /// Each calculation in args yields one CalculationResult, even when all of its zones are
        /// skipped and its group stays empty.
        /// </summary>
        public static DaylightCalculationResult CalculateDaylightStatistics(DaylightCalculationArgs args)
        {
            var result = new DaylightCalculationResult
            {
                Calculations = new List<DaylightCalculationResult.CalculationResult>()
            };

            foreach (var calcInfo in args.Calculations)
            {
                var calcResult = new DaylightCalculationResult.CalculationResult
                {
                    CalculationName = calcInfo.CalculationName,
                    Groups = new List<DaylightCalculationResult.GroupResult>()
                };


                // Every zone of the calculation goes into this one group named "All Zones"; no
                // further grouping is done here.
                var groupResult = new DaylightCalculationResult.GroupResult
                {
                    GroupName = "All Zones",
                    Zones = new List<DaylightCalculationResult.ZoneResult>()
                };

                foreach (var zoneInfo in calcInfo.Zones)
                {
                    // Zones whose lux results are not an array, or are an empty one, are skipped
                    // and get no result entry.
                    if (!(calcInfo.Calc.GetLuxResults(zoneInfo.Zone) is Array resultsArray) || resultsArray.Length == 0)
                        continue;

                    double groundlux = calcInfo.Calc.groundlux;

                    // A zero ground lux would make every factor infinite or NaN, so the zone is
                    // skipped.
                    if (groundlux == 0)
                        continue;

                    var zoneResult = new DaylightCalculationResult.ZoneResult
                    {
                        ZoneName = zoneInfo.Zone.name,
                        ZoneGUID = zoneInfo.Zone.GUID,                        
                        LuxLevels = new List<double>(),
                        DaylightFactors = new List<double>()
                    };

                    // Each row of the first dimension is one calculation point; column 3 is read
                    // as its lux value.
                    for (int i = 0; i < resultsArray.GetLength(0); i++)
                    {
                        double lux = Convert.ToDouble(resultsArray.GetValue(i, 3));
                        // Example: 250 lux under a ground lux of 10000 gives (250 / 10000) * 100 =
                        // 2.5 percent.
                        double daylightFactor = (lux / groundlux) * 100.0;

                        zoneResult.LuxLevels.Add(lux);
                        zoneResult.DaylightFactors.Add(daylightFactor);
                    }

                    // The lists hold at least one value here because the result array was checked
                    // to be non-empty above.
                    zoneResult.AverageLux = zoneResult.LuxLevels.Average();
                    zoneResult.MinLux = zoneResult.LuxLevels.Min();
                    zoneResult.MaxLux = zoneResult.LuxLevels.Max();

                    zoneResult.AverageDaylightFactor = zoneResult.DaylightFactors.Average();
                    zoneResult.MinDaylightFactor = zoneResult.DaylightFactors.Min();
                    zoneResult.MaxDaylightFactor = zoneResult.DaylightFactors.Max();

                    groupResult.Zones.Add(zoneResult);
                }
                calcResult.Groups.Add(groupResult);

                result.Calculations.Add(calcResult);
            }

            return result;
        }
        /// <summary>
        /// Zone sets are fetched from index 1 upward until GetZoneSet returns null; for each set,
        /// the calculation's daylight-set zones at the same index are mapped to it, keeping the
        /// first set seen for a zone GUID.
        /// </summary>
        private static Dictionary<ZoneWrapper, ZoneSetWrapper> CreateZone_ZoneSetLookup(WrLW_Calculation calculation, T3DDocument t3dDoc)
        {
            Dictionary<ZoneWrapper, ZoneSetWrapper> lookup = new Dictionary<ZoneWrapper, ZoneSetWrapper>();

            int zoneSetIndex = 1;
            zoneSet zoneSet;
            while ((zoneSet = t3dDoc.Building.GetZoneSet(zoneSetIndex++)) != null)
            {
                int zoneInDaylightIndex = 1;
                Zone daylightZone;
                // zoneSetIndex was already incremented in the outer loop condition, so subtracting
                // 1 gives the current set's index.
                while ((daylightZone = calculation.GetZoneInDaylightSet(zoneSetIndex - 1, zoneInDaylightIndex++)) != null)
                {
                    var zoneWrapper = new ZoneWrapper(daylightZone);
                    var zoneSetWrapper = new ZoneSetWrapper(zoneSet);

                    //Map the zone to its zoneset, keeping the first zoneset found.
                    if (!lookup.ContainsKey(zoneWrapper))
                    {
                        lookup[zoneWrapper] = zoneSetWrapper;
                    }
                }
            }

            return lookup;
        }

        private static List<WrLW_Calculation> GetDaylightCalculations(T3DDocument t3dDoc)
        {
            // OfType keeps only the items that are WrLW_Calculation and drops any other kind.
            return t3dDoc.GetAllDaylightCalculations().OfType<WrLW_Calculation>().ToList();

        }

        private static List<Zone> ExtractZonesFromCalculation(WrLW_Calculation calculation, int zoneSetCount)
        {
            var zonesInCalc = new List<Zone>();
            // Set indices are 1-based and run up to zoneSetCount inclusive; a zone found in
            // several daylight sets is added once per set.
            for (int i = 1; i <= zoneSetCount; i++)
            {
                int zoneInDaylightIndex = 1;
                Zone daylightZone;
                while ((daylightZone = calculation.GetZoneInDaylightSet(i, zoneInDaylightIndex++)) != null)
                {
                    zonesInCalc.Add(daylightZone);
                }
            }

            return zonesInCalc;
        }
        /// <summary>
        /// Unlike the overload above, later zone sets overwrite earlier ones, so a zone in several
        /// sets maps to the last one listed.
        /// </summary>
        private static Dictionary<ZoneWrapper, ZoneSetWrapper> CreateZone_ZoneSetLookup(T3DDocument t3dDoc)
        {
            var lookup = new Dictionary<ZoneWrapper, ZoneSetWrapper>();

            var zoneSetList = t3dDoc.Building.GetAllZoneSets();

            foreach (var zoneSet in zoneSetList)
            {
                foreach (var zone in zoneSet.GetAllZones())
                {
                    lookup[new ZoneWrapper(zone)] = new ZoneSetWrapper(zoneSet);
                }
            }


            return lookup;
        }

        private static List<Zone> GetAllZonesInFile(T3DDocument t3dDoc)
        {
            var zonesInFile = new List<Zone>();

            int zoneIndex = 1;
            Zone zone;
            // Zones are read from index 1 upward until GetZone returns null.
            while ((zone = t3dDoc.Building.GetZone(zoneIndex)) != null)
            {
                zonesInFile.Add(t3dDoc.Building.GetZone(zoneIndex));
                zoneIndex++;
            }

            return zonesInFile;
        }
    }
}
