/*
 * Tests the zone plan drawing and its helpers. A square zone with a 4x4 grid of daylight results
 * is drawn to image files, whose pixels are checked for the chosen colour map and for a static
 * against a dynamic colour range. ZoneData's change event must fire once per stored grid, and
 * colour maps and significant-digit rounding are checked on their own values.
 */
using System.Drawing;
using System.IO;
using CYDAFEN.Controls.TasDrawZones;
using Xunit;

namespace CYDAFEN.Tests.Controls
{
    public class ZonePlanTests
    {
        /// <summary>
        /// Builds a 4 m by 4 m zone of area 16 from four walls and a 4x4 result grid. The cells sit
        /// at 0.5 to 3.5 on each axis and hold the values 0 to 15 (i*4+j); the daylight factor
        /// display is then selected.
        /// </summary>
        private static ZonePlan PlanWithGrid()
        {
            var plan = new ZonePlan();
            plan.Zone_data.ZoneName = "Bedroom";
            plan.Zone_data.Area = 16;
            plan.Zone_data.Zone_Walls.Add(new TasLine(0, 0, 4, 0));
            plan.Zone_data.Zone_Walls.Add(new TasLine(4, 0, 4, 4));
            plan.Zone_data.Zone_Walls.Add(new TasLine(4, 4, 0, 4));
            plan.Zone_data.Zone_Walls.Add(new TasLine(0, 4, 0, 0));
            var grid = new LightResult[4, 4];
            for (int i = 0; i < 4; i++)
                for (int j = 0; j < 4; j++)
                    grid[i, j] = new LightResult(0.5f + i, 0.5f + j, i * 4 + j, 1);
            plan.Zone_data.SetLightResult(ZoneResultDisplays.DaylightFactor, grid);
            plan.DisplayResults(ZoneResultDisplays.DaylightFactor);
            return plan;
        }

        [Fact]
        public void DrawsZoneWithResultGridToImageFile()
        {
            var plan = PlanWithGrid();
            plan.DisplaySettings.ColourBar.SetColourMap(ColourMaps.Jet);
            string file = Path.Combine(Path.GetTempPath(), "zoneplan_test.jpg");
            plan.DrawToImageFile(file, 400, 300);

            using (var image = new Bitmap(file))
            {
                Assert.Equal(400, image.Width);
                // Every 4th pixel is sampled. Pixels whose red and blue are within 60 of each
                // other, such as greys, black and white, are not counted, so more than 100 counted
                // pixels shows the grid was drawn in colour.
                int coloured = 0;
                for (int x = 0; x < image.Width; x += 4)
                    for (int y = 0; y < image.Height; y += 4)
                    {
                        Color c = image.GetPixel(x, y);
                        if (System.Math.Abs(c.R - c.B) > 60) coloured++;
                    }
                Assert.True(coloured > 100, "the result grid is drawn in the Jet colours");
            }
        }

        [Fact]
        public void DataChangedIsRaisedOnceANewGridIsStoredAndNotOnReads()
        {
            var data = new ZoneData();
            var grid = new LightResult[1, 1];
            int raised = 0;
            LightResult[,] seen = null;
            // The handler reads the grid back on its first call, so the test shows the new grid is
            // already stored when the event fires. A read that raised the event again would push
            // raised above 1.
            data.DataChanged += () => { if (raised++ == 0) seen = data.GetLightResult(ZoneResultDisplays.Lux); };

            data.SetLightResult(ZoneResultDisplays.Lux, grid);

            Assert.Same(grid, seen);
            Assert.Equal(1, raised);
        }

        [Fact]
        public void ColourMapsRunFromLowToHigh()
        {
            int[,] jet = new ColourMap(64).Jet();
            Assert.Equal(64, jet.GetLength(0));
            // Rows run from the low end to the high end of the map; the assertion messages take
            // column 1 as red and column 3 as blue.
            Assert.True(jet[0, 3] > jet[0, 1], "low end of Jet is blue");
            Assert.True(jet[63, 1] > jet[63, 3], "high end of Jet is red");

            var settings = new ColourBarSettings();
            settings.SetColourMap(ColourMaps.Summer);
            // SetColourMap stores the same table that ColourMap(64).Summer() builds, compared
            // element by element.
            Assert.Equal(new ColourMap(64).Summer(), settings.CurrentColourMap);
        }

        [Fact]
        public void StaticRangeIsUsedForColours()
        {
            var low = PlanWithGrid();
            low.DisplaySettings.ColourBar.SetColourMap(ColourMaps.Gray);
            // Only this plan gets a fixed colour range; the other keeps the range taken from its
            // data.
            low.DisplaySettings.ColourBar.SetModeStatic(0, 1000);
            var dynamic = PlanWithGrid();
            dynamic.DisplaySettings.ColourBar.SetColourMap(ColourMaps.Gray);
            string fileA = Path.Combine(Path.GetTempPath(), "zoneplan_static.jpg"), fileB = Path.Combine(Path.GetTempPath(), "zoneplan_dynamic.jpg");
            low.DrawToImageFile(fileA, 200, 200);
            dynamic.DrawToImageFile(fileB, 200, 200);
            using (Bitmap a = new Bitmap(fileA))
            using (Bitmap b = new Bitmap(fileB))
            {
                // With a range of 0..1000 all values 0..15 are near black; the dynamic range spans grey to white.
                float Brightness(Bitmap bmp) { float s = 0; for (int x = 40; x < 160; x += 5) for (int y = 40; y < 160; y += 5) s += bmp.GetPixel(x, y).GetBrightness(); return s; }
                // Brightness is summed every 5 pixels over the centre square from 40 to 160 of
                // each 200x200 image.
                Assert.True(Brightness(a) < Brightness(b));
            }
        }

        [Fact]
        public void RoundsToSignificantDigits()
        {
            // With two significant digits, 1234 gives 1200, 0.005678 gives 0.0057 and -45.6 gives
            // -46, keeping its sign.
            Assert.Equal(1200, DataConversions.RoundToSignificantDigits(1234, 2));
            Assert.Equal(0.0057, DataConversions.RoundToSignificantDigits(0.005678, 2), 10);
            Assert.Equal(-46, DataConversions.RoundToSignificantDigits(-45.6, 2));
        }
    }
}
