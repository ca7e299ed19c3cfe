/*
 * Produces the TM52 overheating report, or its PSBP variant, for the zones of a TSD simulation.
 * The constructor rejects files without data for days 121 to 273, and it fixes from the day-by-day
 * choice which RDLC template is used. GenerateReportData runs a TM52Calc for the chosen building
 * category and collects adaptive temperature rows from the calculation. It then builds either one
 * result row per zone or one row per zone per day, adds both lists as data sources, and sets the
 * localized labels, taking the building file and weather names from the calculation. The flag that
 * picks the template also picks the row layout and the extra parameters.
 */
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.Reports.Datasets;
using CYDAFEN.ReportGenerator.Data.Reports.Datasets.TSDDatasets;
using CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration;
using CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration.TSDGens;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TSDCalc;
using CYDAFEN.ReportGenerator.Data.Enums;
using Microsoft.Reporting.WinForms;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using TBD;
using TSD;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses;

namespace CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration.TSDGens
{
    public class TM52ReportGen : TSDBaseReportGen, IReportGeneration
    {
        /// <summary>
        /// This value goes to the calculation and also appears in the report through ToFullString.
        /// </summary>
        public AdaptiveOverheatBuildingCat BuildingCategory { get; }
        /// <summary>
        /// This flag is passed to the calculation and also switches the report title and the
        /// criteria text between TM52 and PSBP.
        /// </summary>
        public bool IsPSPB { get; }
        public bool DayByDayBreakdown { get; }
        public bool OutputWeatherData { get; }

        /// <summary>
        /// The property is get-only and set once in the constructor from DayByDayBreakdown, so the
        /// template cannot change after the row layout has been chosen.
        /// </summary>
        public override string ReportEmbeddedResource { get; }

        public override string ReportName { get => RM.GetString("TM52_ReportName"); }
        public override void GenerateReportData(IProgress<int> progress)
        {
            // The calculation gets no day range of its own; the constructor has already checked
            // that the file holds days 121 to 273.
            TM52Calc calc = new TM52Calc(this._tsddoc, this._theZones, BuildingCategory, IsPSPB);
            SetupAndRunCalculation(calc);

            List<ObjTM52AdaptiveTemp> tm52AdaptiveTemp = new List<ObjTM52AdaptiveTemp>();
            // The adaptive temperature list is filled by reference from the finished calculation,
            // and it is added as a data source in both breakdown modes.
            GenerateWeatherDataForReport(calc, ref tm52AdaptiveTemp);

            List<ObjTM52> tm52Reportlist = new List<ObjTM52>();
            // This branch uses the same flag that chose the template in the constructor.
            if (DayByDayBreakdown)
            {
                GenerateDayByDayZoneResults(calc, tm52Reportlist);
            }
            else
            {
                GenerateAnnualZoneResults(calc, tm52Reportlist);
            }

            CreateAndAddDataSource<ObjTM52AdaptiveTemp>("CYDAFEN_ReportGenerator_objTM52AdaptiveTemp", tm52AdaptiveTemp);
            CreateAndAddDataSource<ObjTM52>("CYDAFEN_ReportGenerator_ObjTM52", tm52Reportlist);

            // The TBD path and weather file name are read from the calculation after it has run.
            GenerateParameters(calc.TBDFilePath, calc.WeatherFileName);
        }

        /// <summary>
        /// Produces one row per zone with whole-period results; Day and PeakOperativeTemp are not
        /// set here. The cast expects every entry in ZoneResultsDict to be a TM52ZoneObj, and any
        /// other type throws InvalidCastException.
        /// </summary>
        private void GenerateAnnualZoneResults(TM52Calc calc, List<ObjTM52> resultsList)
        {
            foreach (var zoneObj in calc.ZoneResultsDict)
            {
                var tsdZoneObj = (TM52ZoneObj)zoneObj.Value;

                var objTM52 = new ObjTM52()
                {
                    ZoneName = tsdZoneObj.Name,
                    ZoneOrderInteger = _orderedZoneNameList.IndexOf(tsdZoneObj.Name),
                    C1Hours = tsdZoneObj.TM52C1Result,
                    C2WeightedExceed = tsdZoneObj.TM52C2Result,
                    C3HoursExceed = tsdZoneObj.TM52C3Result,
                    HasPassed = tsdZoneObj.HasPassed,
                    OccSummerHours = tsdZoneObj.SummerOccupiedHours,
                    MaxExceededHours = tsdZoneObj.TM52C1MaxExceedableHours,
                    IncorrectZoneSetup = false,
                };

                resultsList.Add(objTM52);
            }
        }

        private void GenerateDayByDayZoneResults(TM52Calc calc, List<ObjTM52> resultsList)
        {
            foreach (var zoneObj in calc.ZoneResultsDict)
            {
                // Days 121 to 273 inclusive give 153 rows per zone, the same period the
                // constructor checks, so four zones give 612 rows. C1, C2, C3, occupied hours and
                // peak operative temperature are taken per day. HasPassed and MaxExceededHours are
                // zone-wide and repeat on every row.
                for (int i = 121; i < 274; i++)
                {
                    var tsdZoneObj = (TM52ZoneObj)zoneObj.Value;

                    var objTM52 = new ObjTM52()
                    {
                        ZoneName = tsdZoneObj.Name,
                        ZoneOrderInteger = _orderedZoneNameList.IndexOf(tsdZoneObj.Name),
                        C1Hours = tsdZoneObj.GetTM52C1DayResult(i),
                        C2WeightedExceed = tsdZoneObj.GetTM52C2DayResult(i),
                        C3HoursExceed = tsdZoneObj.GetTM52C3DayResult(i),
                        HasPassed = tsdZoneObj.HasPassed,
                        OccSummerHours = tsdZoneObj.GetSummerDayOccupiedHours(i),
                        MaxExceededHours = tsdZoneObj.TM52C1MaxExceedableHours,
                        IncorrectZoneSetup = false,
                        Day = i,
                        PeakOperativeTemp = tsdZoneObj.GetPeakOperativeTempForDay(i)
                    };

                    resultsList.Add(objTM52);
                }
            }
        }

        public override void ProduceReportFile(ExportFileFormat export, string filepath, bool overwriteExistingDoc)
        {
            GenerateReportDoc(export, filepath, true, overwriteExistingDoc);
        }

        private void GenerateParameters(string TBDFilepath, string weatherDataName)
        {
            AddParameterToList("FilePath", TSDFilePath);
            // File names are trimmed as in the percentile report, so C:\proj\a.tsd becomes "
            // a.tsd". The TBD path from the calculation is trimmed the same way.
            AddParameterToList("FileName", TSDFilePath.Replace("\\", " / ").Split('/').Last());
            AddParameterToList("TSDNameLabel", RM.GetString("SimulationResultsFile"));
            AddParameterToList("TBDNameLabel", RM.GetString("BuildingDesignerFile"));
            AddParameterToList("FileNameTBD", TBDFilepath.Replace("\\", " / ").Split('/').Last());
            AddParameterToList("ZoneName", RM.GetString("TM52_ZoneName"));
            AddParameterToList("ProjectDetailsTitle", RM.GetString("ProjectDetails"));
            AddParameterToList("DateLabel", RM.GetString("DateLabel"));
            AddParameterToList("Day", RM.GetString("Day"));

            AddParameterToList("theta_ed", RM.GetString("TM52_ThetaEd"));
            AddParameterToList("theta_rm", RM.GetString("TM52_ThetaRm"));
            AddParameterToList("theta_comf", RM.GetString("TM52_ThetaComf"));
            AddParameterToList("theta_max", RM.GetString("TM52_ThetaMax"));
            AddParameterToList("theta_upp", RM.GetString("TM52_ThetaUpp"));
            AddParameterToList("TemperatureAxis", RM.GetString("TM52_Temperature_C"));

            // The chart title joins the localized prefix and the weather file name with one space.
            AddParameterToList("ChartTitle", RM.GetString("TM52_WeatherChartTitlePrefix") + " " + weatherDataName);
            AddParameterToList("Weather_Table", RM.GetString("TM52_WeatherTable"));
            // bool.ToString gives "True" or "False", so whether the weather table is shown reaches
            // the report as text.
            AddParameterToList("Show_Weather_Table", OutputWeatherData.ToString());
            AddParameterToList("Building_Cat", BuildingCategory.ToFullString());
            AddParameterToList("Building_Cat_Label", RM.GetString("TM52_BuildingCategory"));

            AddParameterToList("Report_Criteria_Label", RM.GetString("TM52_ReportCriteria"));

            AddParameterToList("OccupiedHours", RM.GetString("TM52_OccupiedSummerHours"));
            AddParameterToList("MaxExceedableHours", RM.GetString("TM52_MaxExceedableHours"));
            AddParameterToList("HoursExceedance", RM.GetString("TM52_C1"));
            AddParameterToList("WeightedExceedance", RM.GetString("TM52_C2"));
            AddParameterToList("UpperThresholdExceeded", RM.GetString("TM52_C3"));
            AddParameterToList("Result", RM.GetString("TM52_Result"));

            // PSBP mode replaces both the title, which then comes from its own resource rather
            // than ReportName, and the criteria text.
            if (IsPSPB)
            {
                AddParameterToList("ReportName", RM.GetString("TM52_ReportNamePSBP"));
                AddParameterToList("Report_Criteria", AdaptOverheatType.PSBP.ToFullString());
            }
            else
            {
                AddParameterToList("ReportName", ReportName);
                AddParameterToList("Report_Criteria", AdaptOverheatType.TM52.ToFullString());
            }

            // The Total and PeakOp labels are only added when this flag is set, which is also when
            // the per-zone daily template is chosen.
            if (DayByDayBreakdown)
            {
                AddParameterToList("ResultsTitle", RM.GetString("TM52_DayByDayReportLabel"));
                AddParameterToList("Total", RM.GetString("TM52_Total"));
                AddParameterToList("PeakOp", RM.GetString("TM52_PeakOp"));
            }
            else
            {
                AddParameterToList("ResultsTitle", RM.GetString("TM52_Results"));
            }
        }

        /// <summary>
        /// The defaults give a category II, non-PSBP, annual report without the weather table. The
        /// day-range check runs before any property is set, so a file lacking days 121 to 273
        /// throws ArgumentException and no instance is made.
        /// </summary>
        public TM52ReportGen(TSDDocument doc, List<ZoneData> theZones, string TSDpath,
            AdaptiveOverheatBuildingCat cat = AdaptiveOverheatBuildingCat.CategoryII, bool isPSPB = false,
            bool dayByDayBreakdown = false, bool outputWeatherData = false) : base(doc, theZones, TSDpath)
        {
            if (TSDChecks.TSDContainsDataForAnalysedPeriod(doc.SimulationData.firstDay, doc.SimulationData.lastDay, 121, 273) == false)
            {
                throw new ArgumentException("TM52 calculations require a TSD file with data for the period from day 121 to day 273.");
            }

            BuildingCategory = cat;
            IsPSPB = isPSPB;
            DayByDayBreakdown = dayByDayBreakdown;
            OutputWeatherData = outputWeatherData;

            if (DayByDayBreakdown)
            {
                ReportEmbeddedResource = "CYDAFEN.ReportGenerator.Data.Reports.RDLCs.TSDReports.rptTM52PerZone.rdlc";
            }
            else
            {
                ReportEmbeddedResource = "CYDAFEN.ReportGenerator.Data.Reports.RDLCs.TSDReports.rptTM52.rdlc";
            }
        }
    }
}
