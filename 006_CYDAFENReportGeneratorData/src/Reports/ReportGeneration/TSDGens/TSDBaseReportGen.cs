using System;
using System.Collections.Generic;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.Reports.Datasets.TSDDatasets;
using Microsoft.Reporting.WinForms;

namespace CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration.TSDGens
{
	/// <summary>
	/// Common base for reports built from simulation results; holds the document, the zones and the
	/// naturally sorted zone names.
	/// </summary>
	public abstract class TSDBaseReportGen : BaseReportGen, IReportGeneration
    {
        #region Fields

        protected TSD.TSDDocument _tsddoc;
        protected List<TSD.ZoneData> _theZones;
        protected List<string> _orderedZoneNameList;

        #endregion

        #region Report Overrides

        public abstract override string ReportEmbeddedResource { get; }
        public abstract override string ReportName { get; }

        public abstract override void GenerateReportData(IProgress<int> progress);

        public abstract override void ProduceReportFile(ExportFileFormat export, string filepath, bool overwriteExistingDoc);

        #endregion

        #region Properties

        // TSD file path should never be null / empty on initialisation, so no logic required here
        public string TSDFilePath { get; }

        #endregion

        // ctor
        protected TSDBaseReportGen(TSD.TSDDocument doc, List<TSD.ZoneData> theZones, string TSDpath) : this(doc, TSDpath)
        {
            // Same empty-or-null rule as in derived reports: both cases throw
            // ArgumentNullException.
            if (theZones?.Count == 0 || theZones == null) { throw new ArgumentNullException(nameof(theZones)); }
            _theZones = theZones;

            // set up ordered zone name list
            _orderedZoneNameList = new List<string>();
            foreach (var zone in _theZones) { _orderedZoneNameList.Add(zone.name); }
            _orderedZoneNameList.Sort(new Comparers.NaturalComparer());
        }

        // constructor with lesser amount of checks; some TSDzone stuff will need to be filled in after this is called at calling site
        protected TSDBaseReportGen(TSD.TSDDocument doc, string TSDpath)
        {
            _tsddoc = doc ?? throw new ArgumentNullException(nameof(doc));
            TSDFilePath = TSDpath ?? throw new ArgumentNullException(nameof(TSDpath));
        }


        /// <summary>
        /// The arrays are zero-based by day, so index 120 is day 121 and the loop covers days 121
        /// to 273, the summer period.
        /// </summary>
        protected void GenerateWeatherDataForReport(TM52Calc calc, ref List<ObjTM52AdaptiveTemp> weatherObjList)
        {
            // iterate over individual object for days of summer season
            for (int theDay = 120; theDay < 273; theDay++)
            {
                // calculate chart basis lines
                var obj = new ObjTM52AdaptiveTemp()
                {
                    Day = (theDay + 1).ToString(),
                    Theta_ed = calc.DailyAvgDryBulb[theDay],
                    Theta_rm = calc.DailyExtRunningMean[theDay],
                    Theta_max = calc.DailyMaxAcceptTemp[theDay],
                    Theta_upp = calc.DailyMaxAcceptTemp[theDay] + 4.0
                };

                weatherObjList.Add(obj);
            }
        }
    }
}
