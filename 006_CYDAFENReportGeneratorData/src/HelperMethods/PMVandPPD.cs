using System;
using System.Linq;

namespace CYDAFEN.ReportGenerator.Data.HelperMethods
{
    /// <summary>
    /// PMV and PPD
    /// </summary>
    public static class PMVandPPD
    {
        const double T0C = 273.0;

        /// <summary>
        /// Returns a PMV index from clothing in clo, metabolic rate and external work in met, air
        /// and mean radiant temperatures in °C, air speed, and vapour pressure. The result is
        /// clamped to the range -3 to 3.
        /// </summary>
        public static double PMV(double clo, double met, double ext, double drybulb, double mrt, double airVel, double vapourPressure)
        {
            // Parameter checking will be carried out in the calling routine
            double icl = 0.155 * clo;
            double fcl;

            // The clothing area factor uses one linear formula up to 0.078 m²K/W of insulation and
            // another above it.
            if (icl <= 0.078)
            {
                fcl = 1.0 + (1.29 * icl);
            }
            else
            {
                fcl = 1.05 + (0.645 * icl);
            }

            // Converts met units to W/m² at 58.15 W/m² per met.
            double hcf = met * 58.15;

            double hl3 = ext * 58.15;

            double hl1 = hcf - hl3;

            // Calculate surface temperature of clothing by iteration
            double tmrt = mrt + T0C;
            double t0 = drybulb + T0C;
            // The forced-convection coefficient grows with the square root of air speed. It is
            // compared each pass with the natural value, and the larger one wins.
            double hcNat = 12.1 * Math.Pow(airVel, 0.5);

            double akl = icl * fcl;

            // Equation A15 'Tu3 <- 308....'
            double facl_t0al = akl * t0;

            // Equation A15 '(0.1 * Tu3)-...'
            double facl_al4 = akl * 3.96;

            // Equation A15 '(0.1 * Tu3)-...'
            double facl_al100 = akl * 100.0;

            // Equation A15 '(0.1 * Tu3)-...'
            double a15p1 = 308.7 - (0.028 * hl1) + (facl_al4 * Math.Pow(tmrt / 100.0, 4.0));

            // Initial estimate for reiterated Part 1 
            double tcfirst = (t0 + ((35.5 - drybulb) / (3.5 * ((6.45 * icl) + 0.1)))) / 100.0;

            double tcf = tcfirst;

            double hc = 0.0;

            double tcf2 = tcfirst, var4;
            // Averages the new and previous estimates on each pass to damp oscillation.
            // Temperatures here are kelvin divided by 100.
            do
            {
                // Reiterate Part 1
                tcf2 = (tcf2 + tcf) / 2.0;

                // Calculate hc
                hc = 2.38 * Math.Pow(Math.Abs((tcf2 * 100.0) - t0), 0.25);

                // Choose suitable heat transfer coefficient
                var4 = hcNat;

                if (hc > hcNat)
                {
                    var4 = hc;
                }

                // Solve for surface temperature
                tcf = (a15p1 + (facl_t0al * var4) - (facl_al4 * Math.Pow(tcf2, 4))) / (100.0 + (facl_al100 * var4));
            }
            // Stop once the surface temperature changes by no more than 0.001
            while (Math.Abs(tcf - tcf2) > 0.001);

            // Converts the converged clothing surface value back to °C.
            double tcl = 100.0 * tcf - T0C;

            // Heat loss by radiation
            double hl5 = (3.96 * fcl) * (Math.Pow(tcf, 4.0) - Math.Pow(tmrt / 100.0, 4.0));

            // Uses the heat transfer coefficient chosen on the last iteration.
            double hl6 = (fcl * var4) * (tcl - drybulb);

            // Calculate additional PMV variables
            double sensMetRate = 0.303 * Math.Exp(-0.036 * hcf) + 0.028;
            double pmvVars2 = 0.42 * (hl1 - 58.15);
            double pmvVars = sensMetRate * (hl1 - 0.00305 * (5733.0 - 6.99 * hl1 - vapourPressure) - pmvVars2 - 0.0000170 * hcf * (5867.0 - vapourPressure) - 0.0014 * hcf * (34.0 - drybulb) - hl5 - hl6);

            // Constrain PMV to values from -3 to 3 only
            if (pmvVars < -3.0)
            {
                pmvVars = -3.0;
            }

            if (pmvVars > 3.0)
            {
                pmvVars = 3.0;
            }

            return pmvVars;
        }

        /// <summary>
        /// PPD in percent from PMV. It is 5 at PMV 0 and rises symmetrically toward 100.
        /// </summary>
        public static double PPD(double pmv)
        {
            return 100.0 - (95 * Math.Exp(-((0.03353 * Math.Pow(pmv, 4)) + (0.2179 * Math.Pow(pmv, 2)))));
        }
    }
}
