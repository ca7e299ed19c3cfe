using System;
using System.Collections.Generic;
using System.Linq;
using CYDAFEN.ReportGenerator.Data.ArgClasses;
using CYDAFEN.ReportGenerator.Data.CalculationClasses;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59;
using CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration.TSDGens;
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
    
        // Occupied all day; 26 C from 23:00 to midnight, 24 C otherwise.
        static readonly string Bedroom = Zone("Bed", "zonAirTemp=" + Day(h => h == 23 ? 26 : 24), "zonRadTemp=" + Day(h => h == 23 ? 26 : 24), "zonOccPeople=1");

        [Fact]
        public void TM59_2017_BedroomNightHoursAndMechanicalHoursOver26()
        {
            // Bedroom: 9 night hours occupied a day = 3285, limit 1% = 32; one night hour at 26 C a day = 365 -> fails.
            // Kitchen (mechanical): 8 occupied hours a day = 2920, limit 3% = 87; one at 26 C a day = 365 -> fails;
            // at 25 C it would pass.
            var doc = Tsd(15, Bedroom + Zone("Kitchen", "zonAirTemp=" + Day(h => h == 9 ? 26 : 25), "zonRadTemp=" + Day(h => h == 9 ? 26 : 25), Office)
                + Zone("Study", "zonAirTemp=25", "zonRadTemp=25", Office));
            var z = Zones(doc).Select(d => new ZoneDataAdapter(d)).ToList();
            var calc = new TM59Calc_2017(doc, new List<TM59Args> { new TM59Args(z[0], TM59RoomUse.Bedroom, TM59SystemType.NatVent),
                new TM59Args(z[1], TM59RoomUse.Other, TM59SystemType.MechVent), new TM59Args(z[2], TM59RoomUse.Other, TM59SystemType.MechVent) }, AdaptiveOverheatBuildingCat.CategoryII, false);
            calc.RunAssessment(true);
            var r = calc.ZoneResultsDict.Values.Cast<TM59ZoneObj_2017>().ToDictionary(o => o.Name);

            Assert.Equal(new[] { 3285, 32, 365, 0 }, new[] { r["Bed"].TM59NatVentBedroomNightOccHours, r["Bed"].TM59NatVentBedroomMaxExceedableHours, r["Bed"].TM59NatVentBedroomCriteriaResult, r["Bed"].TM52C1Result });
            Assert.Equal(new[] { 2920, 87, 365 }, new[] { r["Kitchen"].TM59MechVentOccHours, r["Kitchen"].TM59MechVentMaxExceedableHours, r["Kitchen"].TM59MechVentHoursOver26 });
            Assert.Equal(new[] { false, false, true }, new[] { r["Bed"].HasPassed, r["Kitchen"].HasPassed, r["Study"].HasPassed });
            Assert.False(r["Bed"].TM59NatVentBedroomSetupIncorrectly);

            // The factory's 2017 context for the kitchen, through the modern calculation, counts the same days of the year.
            var kitchen = TM59Factory.Create(new TM59ArgsModern(z[1], TM59RoomUse.Other, TM59SystemType.MechVent, AdaptiveOverheatBuildingCat.CategoryII), TM59Version.V2017, false);
            new TM59Calc_Modern(new TSDDocAdapter(doc), new List<TM59ZoneObjContextBase> { kitchen }).RunAssessment(false);
            Assert.Equal(new[] { 2920, 365 }, new[] { kitchen.TM59MechVentOccHours, kitchen.TM59MechVentHoursOverLimit });
            Assert.False(kitchen.HasPassed);
        }

        [Fact]
        public void TM59_2026_FactoryAndModernCalc_PerSystemType()
        {
            // Outside 15 C: limit 26.75 C (Category II). Over days 121-273 (153 days):
            // Bed (natural): nights 23:00-08:00 at 27.2 C, mean above 27 -> criterion B 153 days > 4 -> fails;
            //   27.2 is 0.45 over 26.75, rounded 0, so criterion A = 0. Cool bed: nights at 26.9 C -> 0 days -> passes.
            // Kitchen (mechanical): 8 occupied hours, one at 26 C -> 153 hours > 3% of 1224 = 36 -> fails.
            // Hall (communal, every hour counts): 29 C >= 28 C -> all 3672 hours > 110 -> fails.
            string Night(double t) => Day(h => h >= 23 || h < 8 ? t : 24);
            var doc = Tsd(15, Zone("Bed", "zonAirTemp=" + Night(27.2), "zonRadTemp=" + Night(27.2), "zonOccPeople=1")
                + Zone("Cool bed", "zonAirTemp=" + Night(26.9), "zonRadTemp=" + Night(26.9), "zonOccPeople=1")
                + Zone("Kitchen", "zonAirTemp=" + Day(h => h == 9 ? 26 : 25), "zonRadTemp=" + Day(h => h == 9 ? 26 : 25), Office)
                + Zone("Hall", "zonAirTemp=29", "zonRadTemp=29"));
            var z = Zones(doc).Select(d => new ZoneDataAdapter(d)).ToList();
            var args = new[] { (0, TM59RoomUse.Bedroom, TM59SystemType.NatVent), (1, TM59RoomUse.Bedroom, TM59SystemType.NatVent), (2, TM59RoomUse.LivingRoomOrKitchen, TM59SystemType.MechVent), (3, TM59RoomUse.Other, TM59SystemType.Communal) };
            var contexts = args.Select(a => TM59Factory.Create(new TM59ArgsModern(z[a.Item1], a.Item2, a.Item3, AdaptiveOverheatBuildingCat.CategoryII), TM59Version.V2026, true)).ToList();
            var calc = new TM59Calc_Modern(new TSDDocAdapter(doc), contexts);
            calc.RunAssessment(false);
            var r = calc.ZoneResultsDict.Values.ToDictionary(o => o.Name);

            Assert.Equal(26.75, calc.DailyMaxAcceptTemp[200], 6);
            Assert.Equal(new[] { 0, 153, 3672 }, new[] { r["Bed"].TM52C1Result, r["Bed"].TM59NightBedroomResult, r["Hall"].TM59MechVentOccHours });
            Assert.Equal(new[] { 1224, 153, 3672 }, new[] { r["Kitchen"].TM59MechVentOccHours, r["Kitchen"].TM59MechVentHoursOverLimit, r["Hall"].TM59MechVentHoursOverLimit });
            Assert.Equal(new[] { false, true, false, false }, new[] { r["Bed"].HasPassed, r["Cool bed"].HasPassed, r["Kitchen"].HasPassed, r["Hall"].HasPassed });
            // The result objects agree with the zones.
            Assert.Equal(new[] { false, true }, new[] { "Bed", "Cool bed" }.Select(n => ((TM59Result2026_NatVent)r[n].ToResultObject()).HasPassed));
            Assert.False(((TM59Result2026_Communal)r["Hall"].ToResultObject()).HasPassed);
        }

        [Fact]
        public void TM59_Rules_PartYearsEmptyListsArgumentsAndRunningMeanSeed()
        {
            var part = Tsd(15, Bedroom, 2, 365);
            var bed = new ZoneDataAdapter(Zones(part)[0]);
            Assert.Throws<Exception>(() => new TM59Calc_2017(part, new List<TM59Args> { new TM59Args(bed, TM59RoomUse.Bedroom, TM59SystemType.NatVent) }, AdaptiveOverheatBuildingCat.CategoryII, false));
            Assert.Throws<ArgumentException>(() => new TM59ReportGen_2026(part, new List<TM59ArgsModern> { new TM59ArgsModern(bed, TM59RoomUse.Bedroom, TM59SystemType.NatVent, AdaptiveOverheatBuildingCat.CategoryII) }, "x.tsd"));
            Assert.Throws<ArgumentNullException>(() => new TM59Calc_2017(part, new List<TM59Args>(), AdaptiveOverheatBuildingCat.CategoryII, false));
            Assert.Throws<ArgumentNullException>(() => new TM52Calc(part, new List<TSD.ZoneData>(), AdaptiveOverheatBuildingCat.CategoryII, false));
            // TM59:2026 fixes the wind speed at 0.1 m/s; TM59:2017 has no ceiling fans.
            Assert.Contains("0.1 m/s", Assert.ThrowsAny<Exception>(() => TM59Factory.Create(new TM59ArgsModern(bed, TM59RoomUse.Bedroom, TM59SystemType.NatVent, AdaptiveOverheatBuildingCat.CategoryII) { WindSpeed = 0.5f }, TM59Version.V2026, false)).Message);
            Assert.Contains("Ceiling fan", Assert.ThrowsAny<Exception>(() => TM59Factory.Create(new TM59ArgsModern(bed, TM59RoomUse.Bedroom, TM59SystemType.NatVent, AdaptiveOverheatBuildingCat.CategoryII, 0.3f), TM59Version.V2017, false)).Message);
            // The 2026 running mean starts on day 120 from the 7 days before, the latest weighted 1, the earliest 0.2:
            // day 119 at 20 C, days 113-118 at 10 C -> (20 + 10 x 2.8) / 3.8 = 12.63.
            var hourly = Enumerable.Range(0, 8760).Select(i => i / 24 == 118 ? 20.0 : 10).ToArray();
            Assert.Equal(48 / 3.8, WeatherCalculations.CalculateAdaptiveWeatherDataFromDryBulb(hourly, true, true).RunningMeanTemp[119], 6);
        }
    }
}
