// Stand-in for the simulation host's systems library (TPD): the energy centre's result exports
// (tab-separated tables and charts) and the diagrams of plant rooms and systems, made from what the
// systems document holds (stubs/README.md, "TPD").
using global::System;
using global::System.Drawing;
using global::System.Drawing.Imaging;
using global::System.Globalization;
using global::System.IO;
using global::System.Linq;
using global::System.Xml.Linq;

namespace TPD
{
    internal static class Outputs
    {
        static readonly string[] Months = CultureInfo.InvariantCulture.DateTimeFormat.AbbreviatedMonthNames.Take(12).ToArray();

        // the energy centre's series of one graph type, combined by period: one row per period, one column per series
        static (string[] names, string[] rows, double[][] values) Table(TpdObject ec, int graphType, tpdResultsPeriod period, bool regulatedOnly, bool perArea)
        {
            var series = ec.El.Elements("Graph").Where(g => (int)g.Attribute("Type") == graphType).ToArray();
            var area = perArea ? ec.Get<double>("FloorArea") : 1;
            var hourly = series.Select(g => regulatedOnly && (string)g.Attribute("Regulated") == "0" ? new double[8760]
                : ec.Doc.Hourly(g, null).Select(v => v / area).ToArray()).ToArray();
            double[][] cols;
            string[] rows;
            if (period == tpdResultsPeriod.tpdPeakDayEachMonth)
            {
                // each month's day with the highest total, hour by hour
                var daily = Periods.Combine(Enumerable.Range(0, 8760).Select(h => hourly.Sum(s => s[h])).ToArray(), tpdResultsPeriod.tpdResultsPeriodDaily, tpdCombinerType.tpdCombinerTypeSum);
                int first = 0;
                var peakDays = Periods.MonthDays.Select(n => { var d = Enumerable.Range(first, n).OrderByDescending(x => daily[x]).First(); first += n; return d; }).ToArray();
                cols = hourly.Select(s => peakDays.SelectMany(d => s.Skip(d * 24).Take(24)).ToArray()).ToArray();
                rows = peakDays.SelectMany((d, m) => Enumerable.Range(0, 24).Select(h => Months[m] + " " + (d + 1) + " " + h + ":00")).ToArray();
            }
            else
            {
                cols = hourly.Select(s => Periods.Combine(s, period, tpdCombinerType.tpdCombinerTypeSum)).ToArray();
                var n = cols.Length > 0 ? cols[0].Length : Periods.Combine(new double[8760], period, tpdCombinerType.tpdCombinerTypeSum).Length;
                rows = Enumerable.Range(0, n).Select(i => period == tpdResultsPeriod.tpdResultsPeriodMonthly ? Months[i]
                    : period == tpdResultsPeriod.tpdResultsPeriodAnnual ? "Year" : (i + 1).ToString(CultureInfo.InvariantCulture)).ToArray();
            }
            return (series.Select(g => (string)g.Attribute("Name")).ToArray(), rows, cols);
        }

        internal static int ResultCSV(TpdObject ec, string path, int graphType, tpdResultsPeriod period, object regulatedOnly, object perArea)
        {
            var t = Table(ec, graphType, period, Convert.ToInt32(regulatedOnly) != 0, Convert.ToInt32(perArea) != 0);
            var lines = new[] { string.Join("\t", new[] { "Time" }.Concat(t.names)) }
                .Concat(t.rows.Select((r, i) => string.Join("\t", new[] { r }.Concat(t.values.Select(c => c[i].ToString(CultureInfo.CurrentCulture))))));
            File.WriteAllLines(path, lines);
            return -1;
        }

        // a bar chart of the series of one graph type by period
        internal static int ResultBitmap(TpdObject ec, string path, int width, int height, int graphType, tpdResultsPeriod period)
        {
            var t = Table(ec, graphType, period, false, false);
            using (var bmp = new Bitmap(Math.Max(width, 50), Math.Max(height, 50)))
            using (var g = Graphics.FromImage(bmp))
            using (var font = new Font(FontFamily.GenericSansSerif, 8))
            {
                g.Clear(Color.White);
                var totals = t.rows.Select((r, i) => t.values.Sum(c => Math.Max(0, c[i]))).ToArray();
                var max = totals.DefaultIfEmpty(0).Max();
                var barW = (float)(bmp.Width - 20) / Math.Max(1, t.rows.Length);
                var colors = new[] { Brushes.IndianRed, Brushes.SteelBlue, Brushes.Goldenrod, Brushes.SeaGreen, Brushes.MediumPurple };
                for (int i = 0; i < t.rows.Length; i++)
                {
                    float y = bmp.Height - 20;
                    for (int c = 0; c < t.values.Length; c++)
                    {
                        var h = max > 0 ? (float)(Math.Max(0, t.values[c][i]) / max * (bmp.Height - 40)) : 0;
                        g.FillRectangle(colors[c % colors.Length], 10 + i * barW, y - h, Math.Max(1, barW - 2), h);
                        y -= h;
                    }
                }
                for (int c = 0; c < t.names.Length; c++) g.DrawString(t.names[c], font, colors[c % colors.Length], 10 + c * 80, 2);
                bmp.Save(path, ImageFormat.Png);
            }
            return -1;
        }

        // a diagram of a plant room's or a system's components: one box each, in the order the file holds them
        internal static int Diagram(TpdObject owner, string path)
        {
            var parts = owner.El.Elements().Where(e => e.Attribute("of") == null && TpdObject.TypeOf(e.Name.LocalName) is Type k
                && (typeof(PlantComponent).IsAssignableFrom(k) || typeof(SystemComponent).IsAssignableFrom(k))).ToArray();
            const int w = 150, h = 40, gap = 20, perRow = 4;
            using (var bmp = new Bitmap(gap + perRow * (w + gap), gap + Math.Max(1, (parts.Length + perRow - 1) / perRow) * (h + gap)))
            using (var g = Graphics.FromImage(bmp))
            using (var font = new Font(FontFamily.GenericSansSerif, 8))
            {
                g.Clear(Color.White);
                for (int i = 0; i < parts.Length; i++)
                {
                    var r = new Rectangle(gap + i % perRow * (w + gap), gap + i / perRow * (h + gap), w, h);
                    g.DrawRectangle(Pens.Black, r);
                    g.DrawString(parts[i].Name.LocalName + "\n" + (string)parts[i].Attribute("Name"), font, Brushes.Black, r);
                    if (i % perRow > 0) g.DrawLine(Pens.Black, r.Left - gap, r.Top + h / 2, r.Left, r.Top + h / 2);
                }
                bmp.Save(path, ImageFormat.Png);
            }
            return -1;
        }
    }
}
