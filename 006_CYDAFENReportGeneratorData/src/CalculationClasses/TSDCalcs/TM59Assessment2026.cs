using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59Assessments;
using CYDAFEN.ReportGenerator.Data.Enums;
using System;
using System.Linq;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
{
    /// <summary>
    /// Represents the TM59:2026 version of the CIBSE TM59 Adaptive Comfort Assessment, due for publication 2026, enhancing and amending TM59:2017.
    /// </summary>
    /// <remarks>
    /// This class extends <see cref="TM59Assessment2017"/> to provide specific logic for TM59:2026.
    /// Key differences from TM59:2017 include:
    /// <list type="bullet">
    /// <item><description>Enhanced mechanical cooling and ventilation assessment rules.</description></item>
    /// <item><description>Addition of a ceiling fan speed parameter to criteria calculations.</description></item>
    /// <item><description>Adjustments for night-time comfort in bedrooms.</description></item>
    /// </list>
    /// </remarks>
    internal class TM59Assessment2026 : TM59Assessment2017
    {
        /// <summary>
        /// Gets the version label string for TM59, which is "TM59:2026".
        /// </summary>
        public override string VersionLabel => "TM59:2026";

        /// <summary>
        /// Performs the TM59:2026 assessment calculation for a given zone context.
        /// This method overrides the base assessment logic to incorporate TM59:2026 specific
        /// adjustments for temperature uplifts based on ceiling fan speed, and adjusted night-time bedroom criteria.
        /// </summary>
        /// <param name="context">The zone-specific context containing environmental data and calculation parameters.</param>
        /// <param name="maxBaseAcceptTempArray">An array of maximum acceptable base operative temperatures for the zone.</param>
        /// <param name="config">The TM59:2026 assessment configuration.</param>
        public override void Calculate(TM59ZoneObjContextBase context, double[] maxBaseAcceptTempArray, TM59AssessmentConfig config)
        {
            var cfg = config as TM59AssessmentConfig2026;
            if (cfg is null)
                throw new ArgumentException("Invalid configuration passed to TM59Assessment2026.");



            // This is null if the context is not a TM59ZoneObjContext2026; the uplift lambdas
            // below would then throw when they run.
            var zoneObjContext = context as TM59ZoneObjContext2026;

                 
            switch (context.SystemType)
            {

                case TM59SystemType.NatVent:

                    
                    var natVentPassiveSystemMaxAcceptTempArray = CalculateMaxAcceptableTempArray(maxBaseAcceptTempArray, cfg.Category);

                    // Adjustments are added to the operative temperature limit to account for the positive impact of elevated air speeds. 
                    context.CalculateDeltaTArray(natVentPassiveSystemMaxAcceptTempArray, (double opTemp) => CalculateCeilingFanUplift(zoneObjContext.CeilingFanSpeed, opTemp, zoneObjContext.SystemType));
                                      
                    context.CalculateTM52C1();

                    if (context.RoomUse == TM59RoomUse.Bedroom)
                        CalculateTM59NightBedroomCriteria(context, 121, 273);

                    if (context.CalculateAdditionalTM52Criteria)
                    {
                        context.CalculateTM52C2();
                        context.CalculateTM52C3();
                    }
                       

                    break;


                // MechVent and MechCooled are assessed against a fixed 26C limit, with ceiling fan uplift applied.
                case TM59SystemType.MechVent:
                case TM59SystemType.MechCooled:
                    
                    // The fixed 26C limit is used, and the uplift lambda raises it for the fan's
                    // air speed.
                    CalculateTM59MechVentOverheatCriteria(context, 26, true, 121, 273,
                        (double opTemp) => CalculateCeilingFanUplift(zoneObjContext.CeilingFanSpeed, opTemp, zoneObjContext.SystemType));

                    if (context.RoomUse == TM59RoomUse.Bedroom)
                        CalculateTM59NightBedroomCriteria(context, 121, 273);

                    break;

                // Communal spaces are assessed against a fixed 28C limit.
                case TM59SystemType.Communal:
                    // Communal spaces get no fan uplift.
                    CalculateTM59MechVentOverheatCriteria(context, 28, false, 121, 273, (double opTemp) => 0);

                    break;

                default:
                    break;
            }
        }

        public static double CalculateCeilingFanUplift(double? ceilingFanSpeed, double operativeTemp, TM59SystemType systemType)
        {
            

            // There is no uplift without a positive fan speed, or at or below 25C operative
            // temperature.
            if (!ceilingFanSpeed.HasValue || ceilingFanSpeed <= 0 || operativeTemp <= 25.0)
                return 0;


            switch (systemType)
            {
                case TM59SystemType.NatVent:
                    return CalcCritAUplift((double)ceilingFanSpeed);

                case TM59SystemType.MechVent:
                case TM59SystemType.MechCooled:
                    return CalcCritCUplift((double)ceilingFanSpeed);
                default:
                    break;
            }

            return 0;
        }

        private static double CalcCritAUplift(double airSpeed)
        {
            if (airSpeed <= 0)
                return 0;


            if (airSpeed >= 0.6)
            {
                return 1.2;
            }

            // Uplift is proportional to fan speed.
            return Math.Round(Math.Min(airSpeed / 0.1 * 0.2, 1.2),2);
        }

        private static double CalcCritCUplift(double airSpeed)
        {
            // Air speeds at or below 0.1 m/s give no uplift for mechanical systems.
            if (airSpeed <= 0.1)
                return 0;

            if (airSpeed >= 0.6)
            {
                return 2.1;
            }

            // As per: https://www.ashrae.org/file%20library/technical%20resources/standards%20and%20guidelines/standards%20addenda/55_2013_k_20150522.pdf
            return Math.Round(Math.Min(GuideAUplift(airSpeed), 2.1),2);
        }

        /// <summary>
        /// Calculates the temperature uplift (in °C) based on air speed (m/s),
        /// using ASHRAE 55 guidance and linear interpolation for intermediate values.
        /// </summary>
        private static double GuideAUplift(double airSpeed)
        {
            // Air speeds must stay in ascending order for the interpolation search below.
            var lookup = new (double airSpeed, double uplift)[]
            {
                (0.10, 0.00),
                (0.12, 0.30),
                (0.14, 0.47),
                (0.16, 0.61),
                (0.18, 0.73),
                (0.20, 0.84),
                (0.25, 1.05),
                (0.30, 1.25),
                (0.35, 1.42),
                (0.40, 1.58),
                (0.45, 1.72),
                (0.50, 1.85),
                (0.55, 1.96),
                (0.60, 2.07)
            };

            // Clamp below range
            if (airSpeed <= lookup[0].airSpeed)
                return lookup[0].uplift;

            // Clamp above range
            int lastIndex = lookup.Length - 1;
            if (airSpeed >= lookup[lastIndex].airSpeed)
                return lookup[lastIndex].uplift;

            // Linear interpolation
            for (int i = 0; i < lookup.Length - 1; i++)
            {
                var (x0, y0) = lookup[i];
                var (x1, y1) = lookup[i + 1];

                if (airSpeed >= x0 && airSpeed <= x1)
                {
                    double fraction = (airSpeed - x0) / (x1 - x0);
                    // For example, 0.22 m/s lies between 0.20 and 0.25, giving 0.84 + 0.4 × 0.21 =
                    // 0.924.
                    return y0 + fraction * (y1 - y0);
                }
            }

            // Shouldn't reach here but returns 0 as fallback
            return 0;
        }

        /// <summary>
        /// Calculates the night-time bedroom criteria for TM59:2026.
        /// This method overrides and adjusts the base TM59 night bedroom overheating calculation.
        /// It checks if the average operative temperature over a 9-hour period (from 11 PM to 7 AM)
        /// exceeds the operative temperature threshold (26°C for Category I, 27°C otherwise).
        /// </summary>
        /// <param name="context">The instance of the zone data used for TM59:2026.</param>
        /// <param name="startDay">The optional start day to adjust the calculation window (default = 1).</param>
        /// <param name="endDay">The optional end day to adjust the calculation window (default = 365).</param>

        protected override void CalculateTM59NightBedroomCriteria(TM59ZoneObjContextBase context, int startDay = 1, int endDay = 365)
        {
            double[] operativeTemp = context.ResultantTemperature();
            //26C for Category I, 27C otherwise
            double operativeTempStart = context.Category == AdaptiveOverheatBuildingCat.CategoryI ? 26.0 : 27.0;

            for (int j = startDay; j <= endDay; j++)
            {
                // Hour index for the start of day j (11 PM)
                int startHour = (j - 1) * 24 + 23;

                double avgOpTempNight =
                    Enumerable
                        .Range(0, 9)
                        .Select(i => (startHour + i) % 8760)
                        .Select(h => operativeTemp[h])
                        .Average();

                // A day counts as exceeded only when the 9-hour mean is strictly above the
                // threshold.
                if (avgOpTempNight > operativeTempStart)
                    context.NightBedroomHoursOrDaysOverThreshold[j - 1] = 1;
                else
                    context.NightBedroomHoursOrDaysOverThreshold[j - 1] = 0;

                // Every day in the window is marked occupied, so the count of assessed nights
                // covers the whole range.
                context.BedroomNightOccupancy[j - 1] = 1;
            }
        }

        /// <summary>
        /// Determines whether the zone passed of fail the assessment.
        /// </summary>
        /// <remarks>The assessment is based on the thresholds for exceedable hours.
        /// The assessment passes if all criteria are within the allowed thresholds.
        /// </remarks>
        /// <param name="context"></param>
        /// <returns></returns>
        public override bool HasPassed(TM59ZoneObjContextBase context)
        {
            switch (context.SystemType)
            {
                case TM59SystemType.NatVent:
                    // A natural ventilation zone fails on criterion 1 hours, and bedrooms also
                    // fail on nights over their limit.
                    if (context.TM52C1Result > context.TM52C1MaxExceedableHours) return false;
                    if (context.RoomUse == TM59RoomUse.Bedroom && context.TM59NightBedroomResult > context.TM59BedroomMaxExceedable)
                        return false;
                    break;

                case TM59SystemType.MechVent:
                case TM59SystemType.MechCooled:
                    if (context.TM59MechVentHoursOverLimit > context.TM59MechVentMaxExceedableHours) return false;
                    if (context.RoomUse == TM59RoomUse.Bedroom && context.TM59NightBedroomResult > context.TM59BedroomMaxExceedable)
                        return false;
                    break;

                case TM59SystemType.Communal:
                    // Communal spaces are judged only on hours over the fixed limit, never on the
                    // bedroom check.
                    return context.TM59MechVentHoursOverLimit <= context.TM59MechVentMaxExceedableHours;

                default:
                    throw new Exception("Unexpected TM59SystemType encountered in HasPassed.");
            }

            return true;
        }





    }
}
