/*
 * Groups the adaptive-comfort weather arrays with the name of their source weather file.
 */
namespace CYDAFEN.ReportGenerator.Data.CalculationClasses
{
    public struct AdaptiveWeatherData
    {
        public double[] AvgDryBulb;
        public double[] RunningMeanTemp;
        public double[] ComfortTemp;
        public string WeatherFileName;
    }
}
