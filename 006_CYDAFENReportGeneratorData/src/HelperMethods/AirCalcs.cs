namespace CYDAFEN.ReportGenerator.Data.HelperMethods
{
    using System;

    /// <summary>
    /// Contains some common air related calculations (e.g., SVP).
    /// </summary>
    public class AirCalcs
    {
        /// <summary>
        /// Works out the saturated water vapour pressure (in kPa) for the supplied dry bulb temperature (Pdb in C).
        /// </summary>
        /// <param name="drybulbTemp">Temperature in C (Pdb).</param>
        /// <returns>Returns the saturated water vapour pressure in kPa.</returns>
        public static double SVP(double drybulbTemp)
        {
            // Kelvin is needed both for the absolute-zero check and because the exponent divides
            // by and takes the log of this value. For example, 20 C gives 293.15 K.
            double calctempK = drybulbTemp + 273.15;
            // Zero kelvin would divide by zero, and a negative value would make Math.Log return
            // NaN, so both are rejected.
            if (calctempK <= 0)
            {
                throw new Exception("The temperature passed to the SVP is at or below absolute zero!");
            }

            double exponent = 0;
            // Below 0 C the first coefficient set (six terms plus the log) is used, and at or
            // above 0 C the second set. The two sets are not interchangeable.
            if (drybulbTemp < 0)
            {
                double a = -5674.5359;
                double b = 6.3925247;
                double c = -0.009677843;
                double d = 0.00000062215701;
                double d2 = 0.0000000020747825;
                double e = -0.0000000000009484024;
                double f = 4.1635019;
                exponent = (a / calctempK) + b + (calctempK * (c + (calctempK * (d + (calctempK * (d2 + (e * calctempK)))))))
                           + (f * System.Math.Log(calctempK));
            }
            else
            {
                double a = -5800.2206;
                double b = 1.3914993;
                double c = -0.048640239;
                double d = 0.000041764678;
                double e = -0.000000014452093;
                double f = 6.5459673;
                exponent = (a / calctempK) + b + (calctempK * (c + (calctempK * (d + (e * calctempK))))) + (f * System.Math.Log(calctempK));
            }

            // Exp gives the pressure in Pa, so multiplying by 0.001 returns kPa.
            return System.Math.Exp(exponent) * 0.001;
        }
    }
}
