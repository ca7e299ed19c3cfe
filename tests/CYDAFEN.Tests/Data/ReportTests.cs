using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using CYDAFEN.ReportGenerator.Data.ArgClasses;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration;
using CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration.TPDGens;
using CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration.TSDGens;
using Microsoft.Reporting.WinForms;
using TSD;
using Xunit;
using static CYDAFEN.Tests.Data.TasFiles;
using TPDDoc = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.TPDDoc;

namespace CYDAFEN.Tests.Data
{
    public class ReportTests
    {
        /// <summary>
        /// Generates the report data, writes the report as PDF, Excel and Word and loads it into a viewer;
        /// the stand-in renders each as the same text (parameters, then one line a data-set row), which is returned.
        /// </summary>
        static string Render(IReportGeneration report)
        {
            report.GenerateReportData(null);
            var dir = Dir();
            var texts = new[] { ExportFileFormat.PDF, ExportFileFormat.Excel, ExportFileFormat.Word }.Select(format =>
            {
                var path = dir + "\\" + format + ".out";  // the library takes Windows paths
                report.ProduceReportFile(format, path, false);
                return File.ReadAllText(path);
            }).ToList();
            using (var viewer = new ReportViewer())
            {
                report.LoadReportIntoViewer(viewer);
                texts.Add(viewer.Controls[0].Text + Environment.NewLine);
            }
            Assert.All(texts, text => Assert.Equal(texts[0], text));
            return texts[0];
        }

        /// <summary>The rendered row starting with `start`.</summary>
        static string Row(string text, string start) => text.Split('\n').Select(l => l.TrimEnd('\r')).Single(l => l.StartsWith(start));

        static readonly string Office = "zonOccPeople=" + Day(h => h >= 9 && h < 17 ? 1 : 0);

        [Fact]
        public void PercentileLoads_RowPerZone_UnoccupiedZoneGivesZeros()
        {
            // Occupied hours only: loads 1..12 W in the 12 occupied hours, 4380 hours a year; 100th..10th percentiles
            // 12 11 10 9 8 6 5 4 3 2. A zone never occupied has no hours to rank.
            var doc = Tsd(15, Zone("Z", "heatingLoad=" + Day(h => h + 1), "OccApparantSensibleRate=" + Day(h => h < 12 ? 75 : 0)) + Zone("Store", "heatingLoad=5"));
            var text = Render(new PercentileLoadsReportGen(doc, Zones(doc), @"C:\jobs\results.tsd", 1, 365, tsdZoneArray.heatingLoad, true));
            Assert.Matches("\t4380\t.*\t12\t11\t10\t9\t8\t6\t5\t4\t3\t2$", Row(text, "Z\t"));
            Assert.Matches("\t0\t.*(\t0){10}$", Row(text, "Store\t"));
        }

        [Fact]
        public void AnnualLoads_ZoneAndBuildingRowsPerPeriod()
        {
            // 1000 W for 8 hours a day: 8 kWh a day, 0.248 MWh in January, 2.92 MWh a year; the building counts the zone twice.
            var doc = Tsd(15, Zone("Z", "heatingLoad=" + Day(h => h < 8 ? 1000 : 0)));
            var zones = Zones(doc);
            var text = Render(new AnnualLoadsReportGen(new AnnualLoadsReportArgs { TSDDoc = doc, TheZones = zones, TSDpath = "results.tsd",
                MonthlyOutput = AnnualLoadsReportingOptions.All, MultiplicityDict = zones.ToDictionary(z => new Guid(z.zoneGUID), z => 2) }));
            Assert.Contains("\tJanuary\tFalse\t0\t0.248\t", Row(text, "Z\tMonthly\t10\t2\t\t1\tJanuary"));
            Assert.Contains("\t2.92\t", Row(text, "Z\tAnnual"));
            Assert.Contains("\t0.496\t", Row(text, "January\tMonthly\t20"));
        }

        [Fact]
        public void TM52_RowPerZone_ZoneWithNoOccupiedHoursPasses()
        {
            // As in TsdCalcTests: 28 C in 8 occupied hours a day is 1 K over the limit, 1224 hours > 36 -> fails.
            // A zone never occupied has no hours to exceed.
            var doc = Tsd(15, Zone("Hot", "zonAirTemp=28", "zonRadTemp=28", Office) + Zone("Empty", "zonAirTemp=30", "zonRadTemp=30"));
            var text = Render(new TM52ReportGen(doc, Zones(doc), "results.tsd", outputWeatherData: true));
            Assert.StartsWith("Hot\t1224\t36\t1224\t8\t0\t", Row(text, "Hot"));
            Assert.Contains("\tFail\t", Row(text, "Hot"));
            Assert.Contains("\tPass\t", Row(text, "Empty"));
            Assert.StartsWith("200\t15\t15\t26.75\t30.75", Row(text, "200\t"));
        }

        [Fact]
        public void TM59_2017_RowsForNaturalAndMechanicalZones()
        {
            // Bedroom: one night hour at 26 C a day -> 365 hours > 32 of 3285 -> fails; kitchen and a bedroom (mechanical) at 25 C pass.
            var doc = Tsd(15, Zone("Bed", "zonAirTemp=" + Day(h => h == 23 ? 26 : 24), "zonRadTemp=" + Day(h => h == 23 ? 26 : 24), "zonOccPeople=1")
                + Zone("Kitchen", "zonAirTemp=25", "zonRadTemp=25", Office) + Zone("MechBed", "zonAirTemp=25", "zonRadTemp=25", "zonOccPeople=1"));
            var z = Zones(doc).Select(d => new ZoneDataAdapter(d)).ToList();
            var text = Render(new TM59ReportGen_2017(doc, new List<TM59Args> { new TM59Args(z[0], TM59RoomUse.Bedroom, TM59SystemType.NatVent),
                new TM59Args(z[1], TM59RoomUse.Other, TM59SystemType.MechVent), new TM59Args(z[2], TM59RoomUse.Bedroom, TM59SystemType.MechVent) }, "results.tsd"));
            Assert.StartsWith("True\tBedroom\t3285\t32\t365\tBed\t", Row(text, "True\tBedroom"));
            Assert.Contains("\tFail\t", Row(text, "True\tBedroom"));
            Assert.Contains("\tPass", Row(text, "Kitchen"));
            // A mechanical bedroom occupied every hour (8760) is set up right.
            Assert.StartsWith("MechBed\tTrue\tBedroom\t262\t8760\t0\tFalse\t", Row(text, "MechBed"));
        }

        [Fact]
        public void TM59_2026_DayByDay_RowPerSummerDay()
        {
            // Bedroom nights (23:00-08:00) at 27.2 C: a mean above 27 C every night, so each of the 153 summer days counts.
            var night = Day(h => h >= 23 || h < 8 ? 27.2 : 24);
            var doc = Tsd(15, Zone("Bed", "zonAirTemp=" + night, "zonRadTemp=" + night, "zonOccPeople=1"));
            var z = Zones(doc).Select(d => new ZoneDataAdapter(d)).ToList();
            var text = Render(new TM59ReportGen_2026(doc, new List<TM59ArgsModern> { new TM59ArgsModern(z[0], TM59RoomUse.Bedroom, TM59SystemType.NatVent, AdaptiveOverheatBuildingCat.CategoryII) },
                "results.tsd", dayByDayBreakdown: true));
            var rows = text.Split('\n').SkipWhile(l => !l.StartsWith("[ObjTM59NatVent]")).Skip(1).TakeWhile(l => !l.StartsWith("[")).ToList();
            Assert.Equal(153, rows.Count);
            Assert.All(rows, r => Assert.Contains("\tBed\t", r));
            Assert.All(rows, r => Assert.Contains("\tFail\t", r));
        }

        [Fact]
        public void SystemsSummaries_RowPerComponent()
        {
            var path = SystemsTests.Write();
            using (var doc = new TPDDoc())
            {
                doc.OpenReadOnly(path);
                using (var air = new AirSideSummaryReportGen(doc, path))
                {
                    var text = Render(air);
                    Assert.Contains("Title = Air System Summary", text);
                    Assert.Contains("\tRadiator\t", Row(text, "Plant/AHU/Room/Rad\t"));
                    Assert.Contains("\t35 °C\t20 °C\t", Row(text, "Plant/AHU/Coil\t"));
                    Assert.Contains("\t0.75\t", Row(text, "Plant/AHU/Fan\t"));
                    Assert.Contains("\t48\t", Row(text, "Plant/AHU/Cooler\t"));
                }
                using (var plant = new PlantSideSummaryReportGen(doc, path))
                {
                    // The boiler's annual heating demand: 29.2 MWh (see SystemsTests).
                    var text = Render(plant);
                    var boiler = Row(text, "Plant/Boiler\t");
                    Assert.Contains("\t70 °C\t0.9\t", boiler);
                    Assert.Contains("\t29.2\t", boiler);
                    Assert.Contains("\t0.0005\t", Row(text, "Plant/Borehole\t"));
                }
            }
        }
    }
}
