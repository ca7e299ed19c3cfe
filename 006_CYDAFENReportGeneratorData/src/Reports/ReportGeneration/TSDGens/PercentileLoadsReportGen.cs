/*
 * Builds the percentile-loads report for the zones of a TSD simulation file. The constructor
 * narrows the requested day range to the days the file holds, and stores the load type and whether
 * only occupied hours are analysed. GenerateReportData runs a PercentileLoadsCalc over that range
 * and turns each zone's result into one row of ten percentiles converted to display units. It then
 * registers the rows as a data source and adds the localized labels and values the RDLC template
 * shows.
 */
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.Reports.Datasets.TSDDatasets;
using CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration;
using Microsoft.Reporting.WinForms;
using System;
using System.Collections.Generic;
using System.Linq;
using TSD;

namespace CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration.TSDGens
{
    public class PercentileLoadsReportGen : TSDBaseReportGen, IReportGeneration
    {
        public override string ReportName { get => RM.GetString("PercentileLoads_ReportName"); }
        public override string ReportEmbeddedResource { get => "CYDAFEN.ReportGenerator.Data.Reports.RDLCs.TSDReports.rptPercentileLoads.rdlc"; }

        /// <summary>
        /// True limits the calculation to occupied hours and selects the occupied-hours wording
        /// among the parameters. False, the value the short constructor leaves, analyses all hours.
        /// </summary>
        public bool AnaylseOccupiedHoursOnly { get; }
        public int StartDay { get; } = 1;
        public int EndDay { get; } = 365;
        public tsdZoneArray Param { get; } = tsdZoneArray.heatingLoad;

        /// <summary>
        /// This constructor keeps the defaults: days 1 to 365, heating load and all hours.
        /// </summary>
        public PercentileLoadsReportGen(TSDDocument doc, List<ZoneData> theZones, string TSDpath) : base(doc, theZones, TSDpath)
        {

        }

        /// <summary>
        /// The file's own first and last simulated days are checked first, then the requested
        /// range, and both checks run before any property is set, so a bad range throws
        /// ArgumentException and no instance is made.
        /// </summary>
        public PercentileLoadsReportGen(TSDDocument doc, List<ZoneData> theZones, string TSDpath, int startDay,
            int endDay, tsdZoneArray param, bool anaylseOccupiedHoursOnly) : base(doc, theZones, TSDpath)
        {
            int docStartDay = doc.SimulationData.firstDay;
            int docEndDay = doc.SimulationData.lastDay;

            if (!TSDChecks.ValidTSDStartAndEndDay(docStartDay, docEndDay))
            {
                throw new ArgumentException("TSD file is empty of contains bad simulation data!");
            }

            if (!TSDChecks.ValidTSDStartAndEndDay(startDay, endDay))
            {
                throw new ArgumentException("Bad startDay or endDay");
            }

            // The start becomes the later of the two first days, so the calculation never begins
            // before the file's data. For example, a file holding days 32 to 300 with days 1 to
            // 365 requested gives StartDay 32.
            if (docStartDay > startDay)
            {
                StartDay = docStartDay;
            }
            else
            {
                StartDay = startDay;
            }

            // The end becomes the earlier of the two last days, which gives EndDay 300 in the same
            // example.
            if (docEndDay > endDay)
            {
                EndDay = endDay;
            }
            else
            {
                EndDay = docEndDay;
            }

            Param = param;
            AnaylseOccupiedHoursOnly = anaylseOccupiedHoursOnly;
        }

        public override void GenerateReportData(IProgress<int> progress)
        {
            // The calculation receives the clamped day range, not the caller's, and it is run
            // before ZoneResultsDict is read below.
            var calc = new PercentileLoadsCalc(_tsddoc, _theZones, Param, StartDay, EndDay, AnaylseOccupiedHoursOnly);
            SetupAndRunCalculation(calc);

            // A single unit helper, chosen from the load type, converts every zone's values. Its
            // display unit also goes into the table heading, so the values and the heading use the
            // same unit.
            var unitHelper = new TasUnitHelper(TasUnitHelper.GetUnitTypeForTSDZoneResult(Param));

            List<ObjPercentileLoads> resultsList = new List<ObjPercentileLoads>();
            foreach (var zoneObj in calc.ZoneResultsDict)
            {
                // Each zone gives one row. ZoneNameOrder is the zone's position in
                // _orderedZoneNameList, and List.IndexOf gives -1 for a name not in it. The ten
                // percentiles run from 100 down to 10 in steps of 10, and each passes through
                // GetDisplayVal.
                ObjPercentileLoads addedResult = new ObjPercentileLoads()
                {
                    Name = zoneObj.Value.Name,
                    LoadType = Param,
                    AnalysedHours = zoneObj.Value.AnalysedHours,
                    ZoneNameOrder = _orderedZoneNameList.IndexOf(zoneObj.Value.Name),
                    The100Percentile = unitHelper.GetDisplayVal(zoneObj.Value.GetPercentile(100)),
                    The90Percentile = unitHelper.GetDisplayVal(zoneObj.Value.GetPercentile(90)),
                    The80Percentile = unitHelper.GetDisplayVal(zoneObj.Value.GetPercentile(80)),
                    The70Percentile = unitHelper.GetDisplayVal(zoneObj.Value.GetPercentile(70)),
                    The60Percentile = unitHelper.GetDisplayVal(zoneObj.Value.GetPercentile(60)),
                    The50Percentile = unitHelper.GetDisplayVal(zoneObj.Value.GetPercentile(50)),
                    The40Percentile = unitHelper.GetDisplayVal(zoneObj.Value.GetPercentile(40)),
                    The30Percentile = unitHelper.GetDisplayVal(zoneObj.Value.GetPercentile(30)),
                    The20Percentile = unitHelper.GetDisplayVal(zoneObj.Value.GetPercentile(20)),
                    The10Percentile = unitHelper.GetDisplayVal(zoneObj.Value.GetPercentile(10)),
                };

                resultsList.Add(addedResult);
            }

            CreateAndAddDataSource("CYDAFEN_ReportGenerator_objPercentileLoads", resultsList);
            GenerateParameters(unitHelper.GetDisplayUnit());
        }

        public override void ProduceReportFile(ExportFileFormat export, string filepath, bool overwriteExistingReport)
        {
            GenerateReportDoc(export, filepath, false, overwriteExistingReport);
        }

        void GenerateParameters(string unitString)
        {
            AddParameterToList("FilePath", TSDFilePath);
            // Backslashes become " / " and the text is split on '/', keeping the last piece.
            // C:\proj\a.tsd yields " a.tsd" with its leading space, and paths with forward slashes
            // split the same way.
            AddParameterToList("FileName", TSDFilePath.Replace("\\", " / ").Split('/').Last());
            AddParameterToList("ReportName", ReportName);
            AddParameterToList("ReportedLoad", RM.GetString("PercentileLoads_ReportedLoad"));
            AddParameterToList("StartDay", RM.GetString("PercentileLoads_StartDay"));
            AddParameterToList("EndDay", RM.GetString("PercentileLoads_EndDay"));
            // The label parameters come from localized resources, while these two carry the
            // clamped day numbers actually analysed.
            AddParameterToList("StartDayValue", StartDay.ToString());
            AddParameterToList("EndDayValue", EndDay.ToString());
            AddParameterToList("ZoneName", RM.GetString("PercentileLoads_ZoneName"));
            AddParameterToList("PercentileTableHeading", RM.FmtStr("PercentileLoads_TableHeading", unitString));
            AddParameterToList("AnaylsedHours", RM.GetString("PercentileLoads_AnalysedHours"));
            AddParameterToList("ReportParameters", RM.GetString("PercentileLoads_ReportParameters"));
            AddParameterToList("Date", RM.GetString("PercentileLoads_Date"));
            AddParameterToList("ResultsTable", RM.GetString("PercentileLoads_ResultsTable"));
            AddParameterToList("TableFootnote", RM.GetString("PercentileLoads_TableFootnote"));

            // The hours-type text follows the same flag that was handed to the calculation.
            if (AnaylseOccupiedHoursOnly)
            {
                AddParameterToList("AnalysedHoursType", RM.GetString("PercentileLoads_OccHoursAnalysed"));
            }
            else
            {
                AddParameterToList("AnalysedHoursType", RM.GetString("PercentileLoads_AllHoursAnalysed"));
            }


        }
    }
}
