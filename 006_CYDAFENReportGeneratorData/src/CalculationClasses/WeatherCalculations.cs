/*
 * Turns a year of hourly outdoor dry-bulb temperatures into daily means, an exponentially weighted
 * running mean of those means and an adaptive comfort temperature per day. Only the first 273 days
 * are processed, so hours past index 6551 are ignored. A flag picks the day the running mean is
 * seeded on. Each later day depends on the day before, so days are filled in order. The three
 * arrays come back in one AdaptiveWeatherData and share the same 0-based day index.
 */
using System;
using System.Linq;
using TSD;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses
{
    public static class WeatherCalculations
    {
        public static AdaptiveWeatherData CalculateAdaptiveWeatherDataFromDryBulb(double[] hourlyDryBulb,
                                                                                      bool useLast8DaysMethod,
                                                                                      bool clampRunningMean)
        {
            // Expect 8760 values for a year
            if (hourlyDryBulb == null || hourlyDryBulb.Length != 8760)
            {
                throw new ArgumentException("Expected 8760 hourly dry bulb temperature values.");
            }

            // Arrays to hold daily data over 273 days
            double[] avgDryBulb = new double[273];
            // Days before the running mean starts keep their default value of zero in both this
            // array and the comfort array.
            double[] runningMeanTemp = new double[273];
            double[] comfortTemp = new double[273];

            double lambda = 0.8; // EN 16798-1 recommended value for the proportion factor

            // Compute daily averages
            for (int d = 0; d < 273; d++)
            {
                double sum = 0;
                for (int h = 0; h < 24; h++)
                {
                    // Day d covers hours d*24 to d*24+23, so day 1 reads indices 24 to 47.
                    sum += hourlyDryBulb[d * 24 + h];
                }

                avgDryBulb[d] = sum / 24.0;
            }

            // Initialize running mean
            if (useLast8DaysMethod)
            {
                // These weights sum to 3.8. They seed the running mean from days 112 to 118, with
                // index 118, the day before, taking weight 1.0.
                double[] betaWeights = { 1.0, 0.8, 0.6, 0.5, 0.4, 0.3, 0.2 };
                double totalWeight = betaWeights.Sum();
                double last7DayAvg = 0;
                for (int i = 0; i < 7; i++)
                {
                    last7DayAvg += betaWeights[i] * avgDryBulb[118 - i];
                }

                last7DayAvg /= totalWeight;

                // Index 119 holds only the seed, so comfort temperatures in this branch start at
                // index 120.
                runningMeanTemp[119] = last7DayAvg;

                // Compute running mean and comfort temp
                for (int d = 120; d < 273; d++)
                {
                    // Each day blends yesterday's mean with yesterday's running mean. With lambda
                    // 0.8, a mean of 20 and a running mean of 15 give 0.2*20 + 0.8*15 = 16.
                    runningMeanTemp[d] = (1.0 - lambda) * avgDryBulb[d - 1] + lambda * runningMeanTemp[d - 1];

                    // Clamping changes only the value passed to the comfort formula; the stored
                    // running mean stays unclamped.
                    double rmClamped = clampRunningMean ? Clamp(runningMeanTemp[d], 10.0, 30.0) : runningMeanTemp[d];
                    // A running mean of 16 gives 0.33*16 + 18.8 = 24.08. With clamping on, a
                    // running mean of 8 is raised to 10, which gives 22.1.
                    comfortTemp[d] = 0.33 * rmClamped + 18.8;
                }
            }
            else
            {
                // Alternate sliding recursive filter method
                for (int d = 7; d < 273; d++)
                {
                    if (d == 7)
                    {
                        // Day 7 is seeded from days 0 to 6 with the same seven weights, so in this
                        // branch comfort values start at day 7 instead of day 120.
                        runningMeanTemp[d] = (avgDryBulb[d - 1] + 0.8 * avgDryBulb[d - 2] + 0.6 * avgDryBulb[d - 3]
                                          + 0.5 * avgDryBulb[d - 4] + 0.4 * avgDryBulb[d - 5] + 0.3 * avgDryBulb[d - 6]
                                          + 0.2 * avgDryBulb[d - 7]) / 3.8;
                    }
                    else
                    {
                        runningMeanTemp[d] = (1.0 - lambda) * avgDryBulb[d - 1] + lambda * runningMeanTemp[d - 1];
                    }

                    double rmClamped = clampRunningMean ? Clamp(runningMeanTemp[d], 10.0, 30.0) : runningMeanTemp[d];
                    comfortTemp[d] = 0.33 * rmClamped + 18.8;
                }
            }

            var weatherData = new AdaptiveWeatherData
            {
                AvgDryBulb = avgDryBulb,
                RunningMeanTemp = runningMeanTemp,
                ComfortTemp = comfortTemp
            };

            return weatherData;
        }

        public static double Clamp(double value, double min, double max)
        {
            return (value < min) ? min : (value > max) ? max : value;
        }
    }
}
