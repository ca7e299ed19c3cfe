using System;
using System.Linq;

namespace CYDAFEN.Controls.TasDrawZones
{
    public static class DataConversions
    {
        /// <summary>Rounds to the given number of significant digits, e.g. 1234 to 2 digits is 1200.</summary>
        public static double RoundToSignificantDigits(double d, int digits)
        {
            if (d == 0 || double.IsNaN(d) || double.IsInfinity(d))
                return d;
            double scale = Math.Pow(10, Math.Floor(Math.Log10(Math.Abs(d))) + 1);
            return scale * Math.Round(d / scale, digits);
        }

        /// <summary>
        /// Places points (rows of x, y, z, values...) on a grid: one row per distinct y, one column per
        /// distinct x, both ascending; V is the given column of the point. Cells without a point are
        /// null; GridSize is the smallest spacing between distinct x (else y) values.
        /// </summary>
        public static LightResult[,] CoordinatesToArray(double[,] points, int valueColumn)
        {
            int n = points.GetLength(0);
            double[] xs = Enumerable.Range(0, n).Select(i => Math.Round(points[i, 0], 6)).Distinct().OrderBy(v => v).ToArray();
            double[] ys = Enumerable.Range(0, n).Select(i => Math.Round(points[i, 1], 6)).Distinct().OrderBy(v => v).ToArray();
            double spacing = Spacing(xs);
            if (spacing == 0) spacing = Spacing(ys);
            LightResult[,] grid = new LightResult[ys.Length, xs.Length];
            for (int i = 0; i < n; i++)
            {
                int row = Array.IndexOf(ys, Math.Round(points[i, 1], 6));
                int col = Array.IndexOf(xs, Math.Round(points[i, 0], 6));
                grid[row, col] = new LightResult((float)points[i, 0], (float)points[i, 1], (float)points[i, valueColumn], (float)spacing);
            }
            return grid;
        }

        private static double Spacing(double[] sorted)
        {
            return sorted.Length < 2 ? 0 : Enumerable.Range(1, sorted.Length - 1).Min(i => sorted[i] - sorted[i - 1]);
        }
    }
}
