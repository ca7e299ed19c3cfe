using System;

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
    }
}
