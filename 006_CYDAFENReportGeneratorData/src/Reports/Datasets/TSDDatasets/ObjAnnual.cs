/*
 * One row of summed loads and gains for a named item over a reporting period. It also carries
 * floor area, multiplicity and source-file details, and derives display labels for its period
 * enums.
 */
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using System;
using System.Text;

namespace CYDAFEN.ReportGenerator.Data.Reports.Datasets.TSDDatasets
{
    public class ObjAnnual
    {
        public string Name { get; set; }
        public ReportingPeriod Category { get; set; }
        public double FloorArea { get; set; }

        /// <summary>
        /// Defaults to 1 until a caller sets it.
        /// </summary>
        public int Multiplicity { get; set; } = 1;
        public string TsdFileName { get; set; }
        /// <summary>
        /// Also defaults to 1.
        /// </summary>
        public int TsdNo { get; set; } = 1;
        public TimePeriod ResultPeriod { get; set; }
        public bool PartialData { get; set; }

        public int ZoneNameOrder { get; set; }

        public double Heating { get; set; }
        public double Cooling { get; set; }
        public double Humidify { get; set; }
        public double Dehumidify { get; set; }
        public double Solar { get; set; }
        public double Lighting { get; set; }
        public double Occupancy { get; set; }
        public double Equipment { get; set; }
        public double Internal { get; set; }
        public string eNumStringValue => ResultPeriod.ToFullString();
        /// <summary>
        /// Full text of Category, whereas pOT gives a shorter localized label.
        /// </summary>
        public string periodOfTime => Category.ToFullString();
        /// <summary>
        /// Maps Category to a localized resource string, e.g. Monthly reads the "Month" resource.
        /// </summary>
        public string pOT
        {
            get
            {
                switch (Category)
                {
                    case ReportingPeriod.Annual:
                        return RM.GetString("ReportingPeriod_Annual");
                    case ReportingPeriod.Monthly:
                        return RM.GetString("Month");
                    case ReportingPeriod.Weekly:
                        return RM.GetString("Week");
                    case ReportingPeriod.Daily:
                        return RM.GetString("Day");
                    default:
                        // Any ReportingPeriod value without a case lands here and throws on read,
                        // so adding an enum member needs a case above.
                        throw new NotImplementedException("Method does not yet account for the enum " + Category);
                }
            }
        }
    }
}
