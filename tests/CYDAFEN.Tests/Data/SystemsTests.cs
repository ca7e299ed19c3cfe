/*
 * Builds a small TPD file on disk and checks that the document model can walk it and report on it.
 * The walk goes from the energy centre to the plant room, then to its boiler and air system, and
 * from the system's zone to its radiator. The boiler's hourly heating demand is then read back as
 * annual and monthly sums and a daily maximum. Summary reports built for the boiler and the
 * radiator must format their properties and results as expected. Write() makes a new folder and
 * file on each call, and the test opens that path read-only.
 */
using System.IO;
using System.Linq;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TPDCalcs;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant;
using tpdResultsPeriod = TPD.tpdResultsPeriod;
using tpdCombinerType = TPD.tpdCombinerType;
using Xunit;
using TPDDoc = CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.TPDDoc;

namespace CYDAFEN.Tests.Data
{
    public class SystemsTests
    {
        /// <summary>
        /// A plant room with a heating group and a boiler (efficiency 0.9, heating demand 10000 W from 0:00 to 8:00),
        /// a borehole, and an air system with a heating coil on that group, a zone with a radiator, a fan and an evaporative cooler.
        /// </summary>
        public static string Write()
        {
            // Each call gets a new folder from TasFiles.Dir, so separate runs never share a file.
            var path = Path.Combine(TasFiles.Dir(), "systems.tpd");
            // One day of 24 values: 10000 for hours 0-7 and 0 from hour 8, which gives 80000 Wh a
            // day.
            var demand = TasFiles.Day(h => h < 8 ? 10000 : 0);
            // The order of elements fixes the 1-based indices the test relies on: the boiler is
            // the plant room's second component, and the coil and zone are the system's first and
            // second. The coil and radiator both point at the heating group's GUID.
            File.WriteAllText(path, "<TPD><EnergyCentre Name=\"Centre\" FloorArea=\"100\" GUID=\"{E}\"><PlantRoom Name=\"Plant\">" +
                "<HeatingGroup GUID=\"{H}\" Name=\"LTHW\" VariableFlowCapacity=\"0\"><ProfileData of=\"DistributionEfficiency\" Value=\"0.95\"/></HeatingGroup>" +
                $"<BoilerPlant GUID=\"{{B}}\" Name=\"Boiler\"><ProfileData of=\"Efficiency\" Value=\"0.9\"/><ProfileData of=\"Setpoint\" Value=\"70\"/>" +
                $"<ProfileData of=\"AncillaryLoad\" Value=\"0\"/><SizedVariable of=\"Duty\" Value=\"12000\" Type=\"2\"/><Results Column=\"4\">{demand}</Results></BoilerPlant><GroundSource Name=\"Borehole\" GfunctionReferenceRatio=\"0.0005\"/>" +
                "<System Name=\"AHU\"><HeatingCoil Name=\"Coil\" HeatingGroup=\"{H}\"><ProfileData of=\"Setpoint\" Value=\"20\"/><ProfileData of=\"MaximumOffcoil\" Value=\"35\"/><SizedVariable of=\"Duty\" Value=\"2000\" Type=\"2\"/></HeatingCoil><SystemZone Name=\"Room\"><Radiator Name=\"Rad\" HeatingGroup=\"{H}\"><ProfileData of=\"Efficiency\" Value=\"1\"/><SizedVariable of=\"Duty\" Value=\"1500\" Type=\"2\"/></Radiator></SystemZone>" +
                "<Fan Name=\"Fan\" HeatGainFactor=\"0.75\" Pressure=\"500\"><SizedFlowVariable of=\"DesignFlowRate\" Value=\"0.1\"/><ProfileData of=\"OverallEfficiency\" Value=\"0.6\"/></Fan><SprayHumidifier Name=\"Cooler\" Flags=\"1\" TankHours=\"48\"><ProfileData of=\"Effectiveness\" Value=\"0.8\"/><ProfileData of=\"ElectricalLoad\" Value=\"20\"/><ProfileData of=\"Setpoint\" Value=\"18\"/>" +
                "<SizedVariable of=\"TankVolume\" Value=\"0.05\"/><SizedVariable of=\"WaterFlowCapacity\" Value=\"0.01\"/></SprayHumidifier></System>" +
                "</PlantRoom></EnergyCentre></TPD>");
            // The caller opens this path; the test asserts that opening succeeds.
            return path;
        }

        [Fact]
        public void TPDDoc_WalksToComponentsAndTheirResults()
        {
            // The using block disposes the document even when an assertion fails.
            using (var doc = new TPDDoc())
            {
                Assert.True(doc.OpenReadOnly(Write()));
                // Index 1 is the first item, as with every Get call in this test.
                var plant = doc.EnergyCentre.GetPlantRoom(1);
                var boiler = Assert.IsType<Boiler>(plant.GetComponent(2));
                var system = plant.GetSystem(1);
                Assert.IsType<HeatingCoil>(system.GetComponent(1));
                var zone = Assert.IsType<SystemZone>(system.GetComponent(2));
                // The radiator is the zone's first and only component.
                Assert.Equal("Rad", zone.GetZoneComponent(1).Name);

                // 8 hours x 10000 W a day: 29.2 MWh a year, 2.48 MWh in January, daily peak 10000 W.
                double Result(tpdResultsPeriod period, tpdCombinerType combiner, int i) => boiler.GetResultsData(SystemsResultType.HeatingDemand, period, combiner)[i];
                // The totals treat the one written day as every day of the year: 80000 Wh x 365 =
                // 29.2e6, and x 31 for January = 2.48e6. Daily index 100 is the 101st day, and its
                // maximum is 10000 W.
                Assert.Equal(new[] { 29.2e6, 2.48e6, 10000 }, new[] { Result(tpdResultsPeriod.tpdResultsPeriodAnnual, tpdCombinerType.tpdCombinerTypeSum, 0),
                    Result(tpdResultsPeriod.tpdResultsPeriodMonthly, tpdCombinerType.tpdCombinerTypeSum, 0), Result(tpdResultsPeriod.tpdResultsPeriodDaily, tpdCombinerType.tpdCombinerTypeMax, 100) });

                // FindComponentType picks the summary matching the component's runtime type, here
                // the boiler's.
                var report = TPDSummary.FindComponentType(boiler);
                var properties = report.GetPropertySummary();
                // The XML gives the boiler no fuel source, and the summary shows it as "None".
                Assert.Equal(("0.9", "70 °C", "None"), (properties["Efficiency"], properties["Setpoint"], properties["Fuel Source"]));
                var results = report.GetResultsSummary();
                Assert.Equal(("29.2 MWh", "No Set Points Required"), (results["Heating Demand"], results["Total Consumption"]));
                var radiator = TPDSummary.FindComponentType(zone.GetZoneComponent(1)).GetPropertySummary();
                // The radiator's group is named through the GUID link to the heating group "LTHW".
                Assert.Equal("LTHW", radiator["Heating Collection"]);
            }
        }
    }
}
