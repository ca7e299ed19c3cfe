/*
 * Tests the daylight calculations on a small model written as T3D XML. The model has a kitchen
 * with four result points and a bedroom with two, under one overcast calculation at 10000 ground
 * lux. The band test checks the percentage of points in each daylight-factor band, per zone and
 * pooled by base and margin; the statistics test checks one zone's lux and daylight-factor
 * average, minimum and maximum.
 */
using System.IO;
using System.Linq;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.Tas3DCalcs;
using TAS3D;
using Xunit;
using static CYDAFEN.ReportGenerator.Data.CalculationClasses.Tas3DCalcs.DaylightFactorRanges;

namespace CYDAFEN.Tests.Data
{
    public class DaylightTests
    {
        // Ground lux 10000: the kitchen's points are 0.5, 1.5, 2.5 and 12% daylight factor, the bedroom's 1 and 3%.
        static T3DDocument Model()
        {
            // Zone results are tied to zones by GUID. The last number of each ';'-separated point
            // is its lux, and daylight factor is lux / 10000 × 100, so 50 lux is 0.5%.
            var path = Path.Combine(TasFiles.Dir(), "model.t3d");
            File.WriteAllText(path, "<t3d><building name=\"B\"><zoneSet name=\"Flat\"><zone name=\"Kitchen\" GUID=\"k\"/><zone name=\"Bedroom\" GUID=\"b\"/></zoneSet></building>" +
                "<calculationGroup name=\"G\"><daylightCalculation name=\"Overcast\" groundlux=\"10000\">" +
                "<zoneResult zone=\"k\" points=\"0 0 1 50; 1 0 1 150; 2 0 1 250; 3 0 1 1200\"/><zoneResult zone=\"b\" points=\"0 0 1 100; 1 0 1 300\"/>" +
                "</daylightCalculation></calculationGroup></t3d>");
            var doc = new T3DDocument();
            doc.Open(path);
            return doc;
        }

        [Fact]
        public void DaylightFactorRanges_PercentOfPointsPerBand_PerZoneAndPooled()
        {
            var doc = Model();
            var calc = new DaylightFactorRangesArgs.Calculation { Calc = doc.GetDaylightCalculation(1) };
            // Both zones get base DF 2 and margin 0.5, so grouping by band margin puts them in one
            // group.
            for (int i = 1; i <= 2; i++) calc.Zones.Add(new DaylightFactorRangesArgs.Calculation.Zone { zone = doc.Building.GetZone(i), BaseDF = 2, Margin = 0.5 });
            var args = new DaylightFactorRangesArgs { GroupBy = DaylightFactorRangesArgs.DFRGroupType.PerZone, Calculations = { calc } };

            var kitchen = CalculateDaylightFactorRanges(doc, args).Calculations.Single().ResultSets.First(s => s.GroupIdentifier == "Zone: Kitchen");
            // One of four points in each of the bands 0-1, 1-2 and 2-3; the 12% point is in none but counts as above.
            Assert.Equal(new[] { 25.0, 25, 25, 0 }, kitchen.DaylightFactorRanges.Take(4).Select(b => b.PercentInRange));
            // Share of points at or above each band's lower edge: all four reach 0%, three reach
            // 1%, two reach 2% and one reaches 3%.
            Assert.Equal(new[] { 100.0, 75, 50, 25 }, kitchen.DaylightFactorRanges.Take(4).Select(b => b.PercentInAboveRange));

            args.GroupBy = DaylightFactorRangesArgs.DFRGroupType.BandMargin;
            var pooled = CalculateDaylightFactorRanges(doc, args).Calculations.Single().ResultSets.Single();
            // Six points pooled: 0.5 | 1.5, 1 | 2.5 | 3 | - | 12.
            Assert.Equal(("Base DF: 2, Margin: 0.5", 2), (pooled.GroupIdentifier, pooled.ContributingZones.Count));
            // Each point is one sixth, so 1 point is 16.67 and 2 points are 33.33, rounded to two
            // places. The points at 1% and 3% count in the band that starts at that value.
            Assert.Equal(new[] { 16.67, 33.33, 16.67, 16.67 }, pooled.DaylightFactorRanges.Take(4).Select(b => b.PercentInRange));
        }

        [Fact]
        public void DaylightStatistics_LuxAndDaylightFactorPerZone()
        {
            var doc = Model();
            var args = new DaylightCalculationArgs();
            args.Calculations.Add(new DaylightCalculationArgs.Calculation { Calc = doc.GetDaylightCalculation(1), CalculationName = "Overcast",
                Zones = { new DaylightCalculationArgs.Calculation.ZoneInfo { Zone = doc.Building.GetZone(1) } } });
            var kitchen = DaylightCalculations.CalculateDaylightStatistics(args).Calculations.Single().Groups.Single().Zones.Single();
            // The average is (50 + 150 + 250 + 1200) / 4 = 412.5 lux; the daylight factors are
            // these values divided by 100.
            Assert.Equal(new[] { 412.5, 50, 1200 }, new[] { kitchen.AverageLux, kitchen.MinLux, kitchen.MaxLux });
            Assert.Equal(new[] { 4.125, 0.5, 12 }, new[] { kitchen.AverageDaylightFactor, kitchen.MinDaylightFactor, kitchen.MaxDaylightFactor });
        }
    }
}
