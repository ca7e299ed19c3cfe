/*
 * Tests the TSD load and comfort calculations on small result files built with the TasFiles
 * helpers. Day(...) gives one day's 24 hourly values, which the tests take as the same every day.
 * Each test uses a profile whose answer can be worked by hand: period sums, percentiles, a PMV/PPD
 * case, a one-hour heat-loss split and the day and hour of a peak.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.BuildingCalcClasses;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses;
using TSD;
using Xunit;
using static CYDAFEN.Tests.Data.TasFiles;

namespace CYDAFEN.Tests.Data
{
    public class LoadsCalcTests
    {
        [Fact]
        public void AnnualLoads_SumsAPeriodOfAKnownProfile()
        {
            // 100 W from 0:00 to 8:00: 800 Wh a day; January 31 x 800 = 24800, per 10 m2 2480.
            var doc = Tsd(15, Zone("Z", "heatingLoad=" + Day(h => h < 8 ? 100 : 0)));
            var calc = new AnnualLoadsCalc(doc, Zones(doc), new List<tsdZoneArray> { tsdZoneArray.heatingLoad });
            calc.RunAssessment(true);
            var zone = calc.ZoneResultsDict.Values.Single();
            Assert.Equal(24800, zone.SumResult(Tuple.Create(1, 31), tsdZoneArray.heatingLoad, false).sumResult, 6);
            // The true argument gives the sum per floor area: 24800 / 10 m² = 2480.
            Assert.Equal(2480, zone.SumResult(Tuple.Create(1, 31), tsdZoneArray.heatingLoad, true).sumResult, 6);
            // Only the heating array was asked for, so no cooling sum is calculated.
            Assert.False(zone.SumResult(Tuple.Create(1, 31), tsdZoneArray.coolingLoad, false).sumCalculated);
        }

        [Fact]
        public void PercentileLoads_AllHoursAndOccupiedHoursOnly()
        {
            // Loads 1..24 W at hours 0..23 every day; occupied 0:00-12:00 (loads 1..12).
            // All hours: median 12, maximum 24, 25th percentile 6. Occupied only: median 6 of 12 x 365 hours.
            var zones = Zone("Z", "heatingLoad=" + Day(h => h + 1), "OccApparantSensibleRate=" + Day(h => h < 12 ? 75 : 0));
            var doc = Tsd(15, zones);
            PercentileLoadsZoneObj Run(bool occOnly)
            {
                // Days 1 to 365 are analysed; the last argument limits the ranking to occupied
                // hours.
                var calc = new PercentileLoadsCalc(doc, Zones(doc), tsdZoneArray.heatingLoad, 1, 365, occOnly);
                calc.RunAssessment(false);
                return calc.ZoneResultsDict.Values.Single();
            }
            var all = Run(false);
            Assert.Equal(new[] { 12.0, 24, 6 }, new[] { all.GetPercentile(50), all.GetPercentile(100), all.GetPercentile(25) });
            var occupied = Run(true);
            Assert.Equal(6, occupied.GetPercentile(50));
            // Only hours with a nonzero occupant sensible rate count: 12 a day × 365 days = 4380.
            Assert.Equal(4380, occupied.AnalysedHours);
        }

        [Fact]
        public void PMVPPD_MatchesTheStandardsWorkedExample()
        {
            // 22 C air and radiant, 60% RH, 0.1 m/s, 1.2 met, 0.5 clo: PMV -0.75, PPD 17% (ISO 7730 table D.1).
            var doc = Tsd(15, Zone("Z", "zonAirTemp=22", "zonRadTemp=22", "zonRH=60", "zonOccPeople=1"));
            var calc = new PMVPPDCalc(doc, Zones(doc), 0.5, 0.5, 1.2, 0, 0.1, 0.1);
            calc.RunAssessment(false);
            var zone = calc.ZoneResultsDict.Values.Single();
            // PMV is checked to one decimal place and PPD to a whole percent.
            Assert.Equal(-0.75, zone.WorstPMV, 1);
            Assert.Equal(17, zone.HighestPPD, 0);
        }

        [Fact]
        public void ZoneBreakdownAndBuildingHeatLoss_SplitOneHour()
        {
            // Two "Wall" surfaces lose 100 + 50 W; "Ground" is named a null element (30 W).
            // Zone flux -200 W is shared by ventilation 20, infiltration 10 and the exposed wall's convection 10 (of 40).
            var doc = Tsd(15, Zone("Z", Surface("Wall", 1, "IntFlux=-100", "ConvectiveHeatFlux=10"), Surface("Wall", 0, "IntFlux=-50"),
                Surface("Ground", 0, "IntFlux=-30"), "VentilationRate=20", "InfiltrationRate=10", "IntFlux=-200", "OccApparantSensibleRate=75"),
                building: "bldHeatLoss=" + Day(h => 10 * h));
            // Surfaces named in the list, here Ground, are left out of the element breakdown and
            // reported as null-surface losses.
            var zone = new ZoneBreakdownObj(new ZoneDataAdapter(Zones(doc)[0]), new List<string> { "Ground" });
            // Day 40 is loaded first; hour 1 of that day is then split.
            zone.AddResultsForDay(40);
            var r = zone.CalculateHeatLossResults(40, 1);
            var wall = r.BuildingElementHeatLoss.Single();
            // The two Wall surfaces merge into one element losing 100 + 50 = 150 W.
            Assert.Equal(("Wall", 150.0, 10.0), (wall.Name, wall.HeatLoss, wall.TotalSurfaceArea));
            // The 200 W zone loss is shared by each part's part of the 40 W total. Ventilation
            // 20/40 gives 100, infiltration 10/40 gives 50 and the exposed wall's convection 10/40
            // gives 50. The 75 W occupant gain enters as -75.
            Assert.Equal(new[] { 30.0, 100, 50, 50, -75 }, new[] { r.NullSurfaceLosses, r.VentilationLoss, r.InfiltrationLoss, r.ExternalApertureLoss, r.OccupantSensibleGain });

            var building = new HeatLossBuildingObj(doc.SimulationData.GetBuildingData());
            building.AddResultsForDay(40);
            // bldHeatLoss is 10 × h, so the last hour, index 23, holds 230.
            Assert.Equal(230, building.GetResultsForDay(40, tsdBuildingArray.bldHeatLoss)[23]);
        }

        [Fact]
        public void PeakZone_FindsTheDayAndHourOfThePeak()
        {
            // 500 W at 7:00-8:00 (hour 8) every day, 100 W otherwise; over days 100-200 the first peak is day 100, hour 8.
            var doc = Tsd(15, Zone("Z", "coolingLoad=" + Day(h => h == 7 ? 500 : 100)));
            var zone = new PeakZoneObj(new ZoneDataAdapter(Zones(doc)[0]), new List<tsdZoneArray> { tsdZoneArray.coolingLoad }, 1, 365);
            // Every day of the year is loaded before the peak is searched in days 100 to 200.
            for (int day = 1; day <= 365; day++) zone.AddResultsForDay(day);
            var peak = zone.PeakResult(tsdZoneArray.coolingLoad, true, Tuple.Create(100, 200));
            // With the true argument the peak is given per floor area: 500 W / 10 = 50. Its hour
            // is reported as 8 for the 7:00-8:00 value, and day 100 is the first day of the range.
            Assert.Equal((50.0, 100, 8), (peak.peakResult, peak.Day, peak.Hour));
        }
    }
}
