using System.Linq;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses;
using CYDAFEN.ReportGenerator.Data.Enums;
using Xunit;
using static CYDAFEN.Tests.Data.TasFiles;

namespace CYDAFEN.Tests.Data
{
    public class TsdCalcTests
    {
        // Occupied 9:00-17:00 (8 hours a day).
        static readonly string Office = "zonOccPeople=" + Day(h => h >= 9 && h < 17 ? 1 : 0);

        [Fact]
        public void TM52_CountsOccupiedHoursAboveTheAdaptiveLimit()
        {
            // Outside 15 C every day: running mean 15, comfort 0.33 x 15 + 18.8 = 23.75, Category II limit 26.75.
            // At 28 C each occupied hour is 1.25 (rounded 1) over: C1 = 8 x 153 summer days, C2 = 8 a day, C3 = 0.
            var doc = Tsd(15, Zone("Hot", "zonAirTemp=28", "zonRadTemp=28", Office) + Zone("Cool", "zonAirTemp=25", "zonRadTemp=25", Office));
            var calc = new TM52Calc(doc, Zones(doc), AdaptiveOverheatBuildingCat.CategoryII, false);
            calc.RunAssessment(false);
            var hot = (TM52ZoneObj)calc.ZoneResultsDict.Values.First(z => z.Name == "Hot");
            var cool = (TM52ZoneObj)calc.ZoneResultsDict.Values.First(z => z.Name == "Cool");

            Assert.Equal(26.75, calc.DailyMaxAcceptTemp[200], 6);
            Assert.Equal(new[] { 1224, 8, 0, 1224, 36 }, new[] { hot.TM52C1Result, hot.TM52C2Result, hot.TM52C3Result, hot.SummerOccupiedHours, hot.TM52C1MaxExceedableHours });
            Assert.False(hot.HasPassed);
            Assert.Equal(0, cool.TM52C1Result);
            Assert.True(cool.HasPassed);
            Assert.Equal("Flat 15", calc.WeatherFileName);
        }
    }
}
