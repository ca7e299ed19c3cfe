/*
 * Buckets daylight factors into fixed one-percent bands per result group.
 * CalculateDaylightFactorRanges reads each calculation's lux grid for every listed zone, converts
 * points to factors against the ground lux, and gathers them in ResultSetBuilder entries keyed by
 * a group string, either one per base DF and margin pair or one per zone name. It then turns each
 * builder into a ResultSet giving, for every band, the share of points inside it and the share
 * inside or above it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using TAS3D;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.Tas3DCalcs
{
    public static class DaylightFactorRanges
    {
        // A small internal class to hold grouped results before final creation
        private class ResultSetBuilder
        {
            /// <summary>
            /// Group holds the key string; BaseDF and Margin come from the first zone that created
            /// the entry.
            /// </summary>
            public string Group { get; set; }
            public double BaseDF { get; set; }
            public double Margin { get; set; }
            public List<double> Factors { get; set; } = new List<double>();
            public HashSet<Zone> ContributingZones { get; set; } = new HashSet<Zone>();
        }
        public class DaylightFactorRangesArgs
        {
            /// <summary>
            /// BandMargin pools every zone with the same base DF and margin into one set; PerZone
            /// makes one set per zone name.
            /// </summary>
            public enum DFRGroupType { BandMargin, PerZone }
            public DFRGroupType GroupBy { get; set; }
            public List<Calculation> Calculations { get; set; } = new List<Calculation>();
            public double BandSizePercent { get; set; } = 1.0; // Default 1% bands

            public class Calculation
            {
                public ILW_Calculation Calc { get; set; }
                public List<Zone> Zones { get; set; } = new List<Zone>(); // Zones to be included in this calculation

                public class Zone
                {
                    /// <summary>
                    /// The TAS3D zone whose lux results are read; the BaseDF and Margin beside it
                    /// only label and group its points.
                    /// </summary>
                    public TAS3D.Zone zone { get; set; }
                    public double BaseDF { get; set; }
                    public double Margin { get; set; }
                }
            }
        }

        public class DaylightFactorRangesResult
        {
            public List<CalculationResult> Calculations { get; set; } = new List<CalculationResult>();

            public class CalculationResult
            {
                public string CalculationName { get; set; }
                public List<ResultSet> ResultSets { get; set; } = new List<ResultSet>();
            }

            public class ResultSet
            {
                public string GroupIdentifier { get; set; }
                public double BaseDF { get; set; }
                public double Margin { get; set; }
                public List<Zone> ContributingZones { get; set; } = new List<Zone>();
                public List<DaylightFactorRangeResult> DaylightFactorRanges { get; set; } = new List<DaylightFactorRangeResult>();
                public List<double> DaylightFactors { get; set; } = new List<double>(); // Store all DF values

            }

            /// <summary>
            /// PercentInRange counts points in [BandLower, BandUpper); PercentInAboveRange counts
            /// points at or above BandLower, so it is the cumulative share.
            /// </summary>
            public class DaylightFactorRangeResult
            {
                public double BandLower { get; set; }
                public double BandUpper { get; set; }
                public double PercentInRange { get; set; }
                public double PercentInAboveRange { get; set; }
            }


        }

        public class DaylightFactorRangeDefinition
        {
            public double BandLower { get; set; }
            public double BandUpper { get; set; }
        }

        public static DaylightFactorRangesResult CalculateDaylightFactorRanges(T3DDocument doc, DaylightFactorRangesArgs args)
        {
            DaylightFactorRangesResult result = new DaylightFactorRangesResult();
            // Ten fixed bands from 0–1 up to 9–10 percent; factors of 10 or more fall in no band
            // and only raise the above-range shares, while negative factors count toward neither.
            var BandRanges = Enumerable.Range(0, 10).Select(i => new DaylightFactorRangeDefinition { BandLower = i, BandUpper = i + 1}).ToList();
            foreach (var calcInfo in args.Calculations)
            {
                var calcResult = new DaylightFactorRangesResult.CalculationResult()
                {
                    CalculationName = calcInfo.Calc.name
                };

                // One builder per group string; zones that produce the same string share a
                // builder, within this calculation only.
                var resultSetBuilders = new Dictionary<string, ResultSetBuilder>();

                foreach (var zone in calcInfo.Zones)
                {
                    // As in the statistics method, zones with missing or empty lux results, or a
                    // zero ground lux, add no factors.
                    if (!(calcInfo.Calc.GetLuxResults(zone.zone) is Array resultsArray) || resultsArray.Length == 0)
                        continue;
                    double groundlux = calcInfo.Calc.groundlux;

                    if (groundlux == 0)
                        continue;

                    for (int i = 0; i < resultsArray.GetLength(0); i++)
                    {
                        double lux = Convert.ToDouble(resultsArray.GetValue(i, 3));
                        double daylightFactor = (lux / groundlux) * 100.0;

                        string groupId;
                        string groupIdentifier = string.Empty;
                        double baseDF_val = 0;
                        double margin_val = 0;

                        if (args.GroupBy == DaylightFactorRangesArgs.DFRGroupType.BandMargin)
                        {
                            baseDF_val = zone.BaseDF;
                            margin_val = zone.Margin;
                            // Example: BaseDF 2 and Margin 0.5 give the key "Base DF: 2, Margin:
                            // 0.5", so zones with equal values merge into one set.
                            groupIdentifier = $"Base DF: {baseDF_val}, Margin: {margin_val}";
                        }
                        else //Group by zone.
                        {
                            // Keyed by name, so two zones sharing a name merge into one set, with
                            // BaseDF and Margin taken from whichever came first.
                            groupIdentifier = $"Zone: {zone.zone.name}";
                            baseDF_val = zone.BaseDF;
                            margin_val = zone.Margin;
                        }

                        groupId = groupIdentifier;


                        // Builders are created on the first point of a group, so every stored
                        // builder holds at least one factor.
                        if (!resultSetBuilders.ContainsKey(groupId))
                        {
                            resultSetBuilders[groupId] = new ResultSetBuilder
                            {
                                Group = groupIdentifier,
                                BaseDF = baseDF_val,
                                Margin = margin_val,
                                ContributingZones = new HashSet<Zone>()
                            };

                            
                        }

                        resultSetBuilders[groupId].Factors.Add(daylightFactor);
                        // Called for every point, but the set stores each zone only once.
                        resultSetBuilders[groupId].ContributingZones.Add(zone.zone);
                    }
                }
                
                // Now process the collected results
                foreach (var kvp in resultSetBuilders)
                {
                    var dfList = kvp.Value.Factors;
                    var totalCount = dfList.Count;

                    // Don't process sets with no results, as it causes division by zero errors
                    if (totalCount == 0)
                        continue;

                    var resultSet = new DaylightFactorRangesResult.ResultSet
                    {
                        GroupIdentifier = kvp.Value.Group,
                        BaseDF = kvp.Value.BaseDF,
                        Margin = kvp.Value.Margin,
                        ContributingZones = kvp.Value.ContributingZones.ToList()
                    };

                    foreach (var range in BandRanges)
                    {
                        // Example: factors [0.5, 1.5, 2.5, 3.0] in band 1–2 give 1 in range and 2
                        // above it, so PercentInRange is 25 and PercentInAboveRange is 75.
                        var countInRange = dfList.Count(f => f >= range.BandLower && f < range.BandUpper);
                        var countAboveRange = dfList.Count(f => f >= range.BandUpper);

                        // Percentages are rounded to two decimals only when stored, after dividing
                        // by the full point count.
                        var percentInRange = ((double)countInRange / totalCount) * 100.0;
                        var percentInAboveRange = ((double)(countInRange + countAboveRange) / totalCount) * 100.0;

                        resultSet.DaylightFactorRanges.Add(new DaylightFactorRangesResult.DaylightFactorRangeResult
                        {
                            BandLower = range.BandLower,
                            BandUpper = range.BandUpper,
                            PercentInRange = Math.Round(percentInRange, 2),
                            PercentInAboveRange = Math.Round(percentInAboveRange, 2)
                        });
                    }
                    // The result set takes the builder's list itself, holding every raw factor in
                    // the order it was read.
                    resultSet.DaylightFactors = dfList;
                    calcResult.ResultSets.Add(resultSet);
                }
                result.Calculations.Add(calcResult);
            }
            return result;
        }
    }
}
