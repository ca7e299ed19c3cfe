using System;

namespace CYDAFEN.Controls.TasDrawZones
{
    public enum ColourMaps
    {
        Autumn,
        Cool,
        Gray,
        Hot,
        Jet,
        Spring,
        Summer,
        Winter,
        Custom,
        tjetInv,
        NewRainbowColours
    }

    /// <summary>
    /// Colour tables of a fixed number of rows; each row is A, R, G, B (0-255), from the lowest
    /// value to the highest.
    /// </summary>
    public class ColourMap
    {
        private readonly int size;

        public ColourMap(int size)
        {
            this.size = size;
        }

        private int[,] Build(Func<double, double> r, Func<double, double> g, Func<double, double> b)
        {
            int[,] map = new int[size, 4];
            for (int i = 0; i < size; i++)
            {
                double t = size > 1 ? (double)i / (size - 1) : 0;
                map[i, 0] = 255;
                map[i, 1] = ToByte(r(t));
                map[i, 2] = ToByte(g(t));
                map[i, 3] = ToByte(b(t));
            }
            return map;
        }

        private static int ToByte(double v)
        {
            return (int)Math.Round(255 * Math.Max(0, Math.Min(1, v)));
        }

        public int[,] Autumn() { return Build(t => 1, t => t, t => 0); }
        public int[,] Cool() { return Build(t => t, t => 1 - t, t => 1); }
        public int[,] Gray() { return Build(t => t, t => t, t => t); }
        public int[,] Hot() { return Build(t => 3 * t, t => 3 * t - 1, t => 3 * t - 2); }
        public int[,] Jet() { return Build(t => 1.5 - Math.Abs(4 * t - 3), t => 1.5 - Math.Abs(4 * t - 2), t => 1.5 - Math.Abs(4 * t - 1)); }
        public int[,] Spring() { return Build(t => 1, t => t, t => 1 - t); }
        public int[,] Summer() { return Build(t => t, t => 0.5 + t / 2, t => 0.4); }
        public int[,] Winter() { return Build(t => 0, t => t, t => 1 - t / 2); }
        /// <summary>Jet from red at the lowest value to blue at the highest.</summary>
        public int[,] TJetInv() { return Build(t => 1.5 - Math.Abs(4 * (1 - t) - 3), t => 1.5 - Math.Abs(4 * (1 - t) - 2), t => 1.5 - Math.Abs(4 * (1 - t) - 1)); }
        /// <summary>Full-colour hues from violet (270 degrees) at the lowest value to red (0) at the highest.</summary>
        public int[,] NewRainbowColours() { return Build(t => Hue(5, t), t => Hue(3, t), t => Hue(1, t)); }

        private static double Hue(int n, double t)
        {
            double k = (n + 270 * (1 - t) / 60) % 6;
            return 1 - Math.Max(0, Math.Min(Math.Min(k, 4 - k), 1));
        }
    }
}
