/*
 * Builds the data sources and parameters for a TM59 report under TM59Version.V2026 from a TSD
 * simulation document and a list of zone arguments. The constructor checks the zones and the
 * simulated period, and it records a sorted list of zone names that later sets each row's order.
 * GenerateReportData turns each zone argument into a context through TM59Factory and runs
 * TM59Calc_Modern over those contexts. It then fills weather rows for days 121 to 273, plus either
 * one summary row per zone or one row per zone per day, into three result lists split by system
 * type. When weather output is on, the weather year name is read from the linked TBD file on a
 * background task while the assessment runs, and that task is awaited only when parameters are
 * built.
 */
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59;
using CYDAFEN.ReportGenerator.Data.Comparers;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.Reports.Datasets.TSDDatasets;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Threading.Tasks;
using TasConv;
using CYDAFEN.ReportGenerator.Data.TasDocWrappers;

namespace CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration.TSDGens
{
    /// <summary>
    /// Relies on base-class state (_tsddoc, _orderedZoneNameList, TSDFilePath) and fills
    /// _orderedZoneNameList itself in the constructor, before any report data is generated.
    /// </summary>
    public class TM59ReportGen_2026 : TSDBaseReportGen, IReportGeneration
    {
        /// <summary>
        /// Zone arguments as passed in. They are used to build the calculation contexts, and the
        /// report's building category is taken from the first entry.
        /// </summary>
        private readonly List<TM59ArgsModern> _TM59ZonesModern;

        /// <summary>
        /// Determines whether the report displays zone results for every day from day 121 to day 273.
        /// </summary>
        public bool DayByDayBreakdown { get; }

        /// <summary>
        /// Determines whether the weather data table should be included in the report or not.
        /// </summary>
        public bool OutputWeatherData { get; }

        public override string ReportEmbeddedResource
        {
            get
            {
                // Both this choice and the rows built in GenerateReportData read
                // DayByDayBreakdown, which is fixed at construction, so the report definition and
                // its data always use the same mode.
                return DayByDayBreakdown
                    ? "CYDAFEN.ReportGenerator.Data.Reports.RDLCs.TSDReports.rptTM59DayByDay_2026.rdlc"
                    : "CYDAFEN.ReportGenerator.Data.Reports.RDLCs.TSDReports.rptTM59_2026.rdlc";
            }
        }
        public override string ReportName
        {
            get
            {
                return RM.GetString("TM59_2026_ReportName");
            }
        }

        /// <summary>
        /// Checks everything before any calculation runs: the zone list must be non-null and
        /// non-empty, and the TSD must span days 1 to 365. Both failures throw from here, so no
        /// half-built generator is returned.
        /// </summary>
        public TM59ReportGen_2026(TSD.TSDDocument doc, List<TM59ArgsModern> theZones, string TSDpath, AdaptiveOverheatBuildingCat cat = AdaptiveOverheatBuildingCat.CategoryII, bool dayByDayBreakdown = false, bool outputWeatherData = false)
            : base(doc, TSDpath)
        {
            // check if zones are valid
            if (theZones?.Count == 0 || theZones == null)
            {
                // A null list and an empty list both end here with ArgumentNullException. When
                // theZones is null the left comparison is false, because null is not equal to 0,
                // so the right-hand null test catches that case.
                throw new ArgumentNullException("theZones");
            }
            this._TM59ZonesModern = theZones;

            // sort the zones here so they are ordered properly in the report
            this._orderedZoneNameList = new List<string>();
            // Names are collected and then sorted with NaturalComparer. Each result row later
            // takes IndexOf in this list as its order value, so two zones with the same name share
            // the first matching index.
            foreach (var zone in _TM59ZonesModern)
            {
                this._orderedZoneNameList.Add(zone.TSDZone.name);
            }
            this._orderedZoneNameList.Sort(new NaturalComparer());

            // sanity check that the model data includes data for the entire period the tool needs to run over
            if (!CYDAFEN.ReportGenerator.Data.HelperMethods.TSDChecks.TSDContainsDataForAnalysedPeriod(doc.SimulationData.firstDay, doc.SimulationData.lastDay, 1, 365))
                throw new ArgumentException("TM59 calculations require a TSD file with data for the period from day 1 to day 365.");

            DayByDayBreakdown = dayByDayBreakdown;
            OutputWeatherData = outputWeatherData;
        }

        /// <summary>
        /// Order matters here. The assessment must run before weather rows and zone results are
        /// read from calc and the contexts. The weather task, if started, is awaited only at the
        /// end, so the TBD file is opened while the assessment runs.
        /// </summary>
        public override void GenerateReportData(IProgress<int> progress)
        {
            // convert zones into zone context results
            List<TM59ZoneObjContextBase> zoneContexts = _TM59ZonesModern
                .Select(arg => TM59Factory.Create(arg, TM59Version.V2026, true))
                .ToList();

            // A single adapter wraps the TSD document and is shared by the weather-year lookup and
            // the calculation.
            var tsdDocAdapter = new TSDDocAdapter(this._tsddoc);

            // Stays null when weather output is off. The null-conditional in the final call then
            // gives an empty weather year name.
            Task<string> weatherYearName = null;

            if (this.OutputWeatherData)
            {
                // GetWeatherYearName returns once Task.Run has scheduled the file read, so the
                // lookup overlaps the assessment that follows.
                weatherYearName = GetWeatherYearName(tsdDocAdapter);
            }

            // create the Calc object
            var calc = new TM59Calc_Modern(tsdDocAdapter, zoneContexts);

            // run the calc to get the Criterion A results
            calc.RunAssessment(multiThread: false);

            // get temperatures used for report
            var weatherObjList = new List<ObjTM52AdaptiveTemp>();
            // Reads calc's daily series, so this call must follow RunAssessment. The weather list
            // is filled in both report modes.
            GenerateWeatherDataForReport(calc, ref weatherObjList);

            // init objects to collect results in
            List<ObjTM59NatVent_2026> natVentResultsList = new List<ObjTM59NatVent_2026>();
            // A zone of system type NatVent, MechVent or MechCooled, or Communal lands in one of
            // these three lists. MechVent and MechCooled share the mechanical list.
            List<ObjTM59MechVent_2026> mechVentResultsList = new List<ObjTM59MechVent_2026>();
            List<ObjTM59Communal_2026> communalResultsList = new List<ObjTM59Communal_2026>();

            if (DayByDayBreakdown)
            {
                // generate objects for rpt file showing the results for each day
                GenerateDayByDayZoneResults(zoneContexts, natVentResultsList, mechVentResultsList, communalResultsList);

                // create a dummy object just to produce 1 entry in BodyMainContent table so that the report begins from text defined in the Header
                List<ObjReportLayoutRow> rowEntries = new List<ObjReportLayoutRow>
                {
                    new ObjReportLayoutRow() { LayoutId = 1}
                };
                // Only this mode supplies this source, and it holds exactly one layout row with
                // LayoutId 1. Summary mode adds no such source.
                base.CreateAndAddDataSource("DummyDataSource2", rowEntries);
            }
            else // generate objects for rpt file containing summary of the results
            {
                // generate objects for rpt file containing a summary of the results
                GenerateAnnualZoneResults(zoneContexts, natVentResultsList, mechVentResultsList, communalResultsList);
            }

            // add records of the collections to the Report
            base.CreateAndAddDataSource("CYDAFEN_ReportGenerator_ObjAdaptiveTemp", weatherObjList);
            base.CreateAndAddDataSource("ObjTM59NatVent", natVentResultsList);
            base.CreateAndAddDataSource("ObjTM59MechVent", mechVentResultsList);
            // Communal results are published under the CritD name, which matches the criterion D
            // fields they carry.
            base.CreateAndAddDataSource("ObjTM59CritD", communalResultsList);

            // Result blocks until the TBD lookup finishes. The lookup catches its own exceptions,
            // so a file that cannot be read gives an empty string here instead of an exception.
            GenerateParameters(calc, weatherYearName?.Result ?? "", DayByDayBreakdown);
        }

        /// <summary>
        /// Reads TBDPath on the calling thread, then opens the TBD file on a thread-pool thread and
        /// returns the building's weather year name. The using block disposes the document, and any
        /// exception while opening or reading gives an empty string.
        /// </summary>
        private async Task<string> GetWeatherYearName(TSDDocAdapter tsdDoc)
        {
            // open file and get weather year name
            var tbdPath = tsdDoc.TBDPath;

            return await Task.Run(() =>
            {
                try
                {
                    using (var tbddoc = TBDDoc.Open(tbdPath, true))
                    {
                        return tbddoc.Instance.Building.GetWeatherYear().name;
                    }
                }
                catch (Exception)
                {
                    return string.Empty;
                }
            });
        }

        /// <summary>
        /// The loop variable is a zero-based index into calc's daily arrays, while the Day label is
        /// one-based. Index 120 becomes day "121" and index 272 becomes "273", giving 153 rows, so
        /// each array needs at least 273 entries. Theta_upp is the maximum acceptable temperature
        /// plus 4; for example, 26.5 gives 30.5.
        /// </summary>
        private void GenerateWeatherDataForReport(TM59Calc_Modern calc, ref List<ObjTM52AdaptiveTemp> weatherObjList)
        {
            // include for days 121 to 273
            for (int day = 120; day < 273; day++)
            {
                var weatherObj = new ObjTM52AdaptiveTemp()
                {
                    Day = (day + 1).ToString(),
                    Theta_ed = calc.DailyAvgDryBulb[day],
                    Theta_rm = calc.DailyExtRunningMean[day],
                    Theta_max = calc.DailyMaxAcceptTemp[day],
                    Theta_upp = calc.DailyMaxAcceptTemp[day] + 4
                };

                weatherObjList.Add(weatherObj);
            }
        }

        public override void ProduceReportFile(ExportFileFormat export, string filepath, bool overwriteExistingDoc)
        {
            GenerateReportDoc(export, filepath, true, overwriteExistingDoc);
        }

        /// <summary>
        /// Writes one summary row per zone, taking criterion values from the context's whole-period
        /// properties. NatVent rows carry criterion A, MechVent and MechCooled rows carry criterion
        /// C as hours over the limit, and communal rows carry criterion D. Any other system type
        /// throws NotImplementedException, which stops the whole report.
        /// </summary>
        private void GenerateAnnualZoneResults(List<TM59ZoneObjContextBase> zoneContexts, List<ObjTM59NatVent_2026> natVentResultsList, List<ObjTM59MechVent_2026> mechVentResultsList, List<ObjTM59Communal_2026> communalResultsList)
        {
            foreach (var zoneContext in zoneContexts)
            {
                if (zoneContext.SystemType == TM59SystemType.NatVent)
                {
                    // CeilingFans is "Yes" only when the context is a TM59ZoneObjContext2026 whose
                    // CeilingFanSpeed holds a float above zero. Any other context type always
                    // shows "No".
                    var objNatVent = new ObjTM59NatVent_2026
                    {
                        ZoneName = zoneContext.Name,
                        RoomUse = zoneContext.RoomUse.ToFullString(),
                        IsBedroom = zoneContext.RoomUse == TM59RoomUse.Bedroom,
                        Order = this._orderedZoneNameList.IndexOf(zoneContext.Name),
                        OccSummerHours = zoneContext.SummerOccupiedHours,
                        MaxExceededHours = zoneContext.TM52C1MaxExceedableHours,

                        Crit_a_result = zoneContext.TM52C1Result,
                        Crit_b_result = zoneContext.TM59NightBedroomResult,
                        IncorrectZoneSetup = zoneContext.TM59BedroomSetupIncorrectly,

                        CeilingFans = (zoneContext is TM59ZoneObjContext2026 natVentContext
                                        && natVentContext.CeilingFanSpeed is float speed
                                        && speed > 0f)
                                        ? "Yes" : "No",

                        HasPassed = zoneContext.HasPassed
                    };

                    natVentResultsList.Add(objNatVent);
                }
                else if (zoneContext.SystemType == TM59SystemType.MechVent || zoneContext.SystemType == TM59SystemType.MechCooled)
                {
                    // MechVent and MechCooled share one row type, and Type tells them apart.
                    // ZoneOrderInteger plays the part that Order plays for NatVent rows.
                    var objMechVent = new ObjTM59MechVent_2026
                    {
                        ZoneName = zoneContext.Name,
                        RoomUse = zoneContext.RoomUse.ToFullString(),
                        IsBedroom = zoneContext.RoomUse == TM59RoomUse.Bedroom,
                        ZoneOrderInteger = this._orderedZoneNameList.IndexOf(zoneContext.Name),

                        TotalSumOccHours = zoneContext.TM59MechVentOccHours,
                        MaxExceedHours = zoneContext.TM59MechVentMaxExceedableHours,
                        Crit_b_result = zoneContext.TM59NightBedroomResult,
                        Crit_c_result = zoneContext.TM59MechVentHoursOverLimit,


                        CeilingFans = (zoneContext is TM59ZoneObjContext2026 mechVentContext
                                        && mechVentContext.CeilingFanSpeed is float speed
                                        && speed > 0f)
                                        ? "Yes" : "No",

                        HasPassed = zoneContext.HasPassed,
                        IncorrectZoneSetup = zoneContext.TM59BedroomSetupIncorrectly,
                        Type = zoneContext.SystemType == TM59SystemType.MechCooled ? "Mech Cooled" : "Mech Ventilated"
                    };

                    mechVentResultsList.Add(objMechVent);
                }
                else if (zoneContext.SystemType == TM59SystemType.Communal)
                {
                    // Communal rows carry no order value or room use. Criterion D is a single
                    // total of MechVentHoursOverLimit; for example, values 2, 0 and 3 give 5.
                    var objCommunal = new ObjTM59Communal_2026
                    {
                        ZoneName = zoneContext.Name,
                        HasPassed = zoneContext.HasPassed,
                        SummerOccupiedHours = zoneContext.SummerOccupiedHours,
                        Crit_d_result = zoneContext.MechVentHoursOverLimit.Sum(),
                        MaxExceededHours = zoneContext.TM59MechVentMaxExceedableHours
                    };

                    communalResultsList.Add(objCommunal);
                }
                else
                {
                    throw new NotImplementedException("Unknown system type.");
                }
            }
        }

        /// <summary>
        /// Produces 153 rows per zone, for day numbers 121 to 273 inclusive (120 + 1 + 152 = 273),
        /// so 10 zones give 1,530 rows. Here day is one-based and is passed directly to the
        /// context's per-day getters. A zone of any other system type adds no rows in this mode,
        /// whereas the summary mode throws for it.
        /// </summary>
        private void GenerateDayByDayZoneResults(List<TM59ZoneObjContextBase> zoneContexts, List<ObjTM59NatVent_2026> natVentResultsList, List<ObjTM59MechVent_2026> mechVentResultsList, List<ObjTM59Communal_2026> communalResultsList)
        {
            foreach (var zoneContext in zoneContexts)
            {
                for (int day = 120 + 1; day <= 120 + 1 + 152; day++)
                {
                    if (zoneContext.SystemType == TM59SystemType.NatVent)
                    {
                        // ToResultObject is called again for each day and cast to
                        // TM59Result2026_NatVent. The cast throws InvalidCastException if a
                        // NatVent context returns another result type. Only the criterion A
                        // limiting hours are taken from the result.
                        var theNatVentTM59Result = (TM59Result2026_NatVent)zoneContext.ToResultObject();

                        var objNatVent = new ObjTM59NatVent_2026
                        {
                            ZoneName = zoneContext.Name,
                            RoomUse = zoneContext.RoomUse.ToFullString(),
                            IsBedroom = zoneContext.RoomUse == TM59RoomUse.Bedroom,
                            Order = this._orderedZoneNameList.IndexOf(zoneContext.Name),

                            OccSummerHours = zoneContext.GetSummerDayOccupiedHours(day),
                            MaxExceededHours = theNatVentTM59Result.CriterionA_LimitingHours,
                            Crit_a_result = zoneContext.GetTM52C1DayResult(day),
                            Crit_b_result = zoneContext.GetBedroomOver26DayResult(day),
                            IncorrectZoneSetup = zoneContext.GetBedroomSetupIncorrectDayResult(day),

                            Day = day,
                            PeakOperativeTemp = zoneContext.GetPeakOperativeTempForDay(day),

                            CeilingFans = (zoneContext is TM59ZoneObjContext2026 natVentContext
                                            && natVentContext.CeilingFanSpeed is float speed
                                            && speed > 0f)
                                            ? "Yes" : "No",
                            HasPassed = zoneContext.HasPassed
                        };
                        natVentResultsList.Add(objNatVent);
                    }
                    else if (zoneContext.SystemType == TM59SystemType.MechVent || zoneContext.SystemType == TM59SystemType.MechCooled)
                    {
                        // MaxExceedHours keeps the whole-period value on every daily row, while
                        // occupied hours and criterion C are per day. Unlike the summary rows,
                        // CeilingFans shows the fan speed itself as text when it is above zero.
                        var objMechVent = new ObjTM59MechVent_2026
                        {
                            ZoneName = zoneContext.Name,
                            RoomUse = zoneContext.RoomUse.ToFullString(),
                            IsBedroom = zoneContext.RoomUse == TM59RoomUse.Bedroom,
                            ZoneOrderInteger = this._orderedZoneNameList.IndexOf(zoneContext.Name),

                            TotalSumOccHours = zoneContext.GetMechVentOccDayResult(day),
                            MaxExceedHours = zoneContext.TM59MechVentMaxExceedableHours,
                            Crit_c_result = zoneContext.GetMechVentOverLimitDayResult(day),
                            Crit_b_result = zoneContext.GetBedroomOver26DayResult(day),
                            IncorrectZoneSetup = zoneContext.GetMechVentSetupIncorrectDayResult(day),

                            Day = day,
                            PeakOperativeTemp = zoneContext.GetPeakOperativeTempForDay(day),

                            CeilingFans = (zoneContext is TM59ZoneObjContext2026 mechVentContext
                                            && mechVentContext.CeilingFanSpeed is float speed
                                            && speed > 0f)
                                            ? mechVentContext.CeilingFanSpeed.ToString() : "No",

                            Type = zoneContext.SystemType == TM59SystemType.MechCooled ? "Mech Cooled" : "Mech Ventilated",
                            HasPassed = zoneContext.HasPassed
                        };
                        mechVentResultsList.Add(objMechVent);
                    }
                    else if (zoneContext.SystemType == TM59SystemType.Communal)
                    {
                        // For communal zones, both occupied hours and criterion D come from the
                        // mechanical ventilation per-day getters.
                        var objCommunal = new ObjTM59Communal_2026
                        {
                            ZoneName = zoneContext.Name,
                            HasPassed = zoneContext.HasPassed,
                            SummerOccupiedHours = zoneContext.GetMechVentOccDayResult(day),
                            Day = day,
                            Crit_d_result = zoneContext.GetMechVentOverLimitDayResult(day),
                            PeakOperativeTemp = zoneContext.GetPeakOperativeTempForDay(day)
                        };
                        communalResultsList.Add(objCommunal);
                    }
                }
            }
        }

        /// <summary>
        /// Adds the labels and flags the report reads. Most labels are resource strings, and a few
        /// are literal text.
        /// </summary>
        private void GenerateParameters(TM59Calc_Modern calc, string weatherYearName, bool dayByDay)
        {
            var temperatureConversionHelper = new TasUnitHelper(UnitType.typeTemperature);

            // The constructor guarantees at least one zone, so the CategoryII fallback applies
            // only when this expression yields null, such as when the first entry is null.
            var category = this._TM59ZonesModern.FirstOrDefault()?.Category ?? AdaptiveOverheatBuildingCat.CategoryII;

            base.AddParameterToList("ReportName", this.ReportName);
            base.AddParameterToList("FilePath", this.TSDFilePath);
            // Backslashes become " / " before the split on '/', so "C:\Proj\model.tsd" gives "
            // model.tsd" with a leading space. Forward slashes split the same way.
            base.AddParameterToList("FileName", TSDFilePath.Replace("\\", " / ").Split('/').Last());
            base.AddParameterToList("TSDNameLabel", RM.GetString("SimulationResultsFile"));
            base.AddParameterToList("TBDNameLabel", RM.GetString("BuildingDesignerFile"));
            base.AddParameterToList("FileNameTBD", calc.TBDPath.Replace("\\", " / ").Split('/').Last());
            base.AddParameterToList("ZoneName", RM.GetString("TM52_ZoneName"));
            base.AddParameterToList("ProjectDetailsTitle", RM.GetString("ProjectDetails"));
            base.AddParameterToList("DateLabel", RM.GetString("DateLabel"));
            base.AddParameterToList("AnnualOccupiedHours", RM.GetString("TM59_AnnualOccupiedHours"));
            base.AddParameterToList("Building_Cat", category.ToFullString());
            base.AddParameterToList("Building_Cat_Label", RM.GetString("TM52_BuildingCategory"));
            base.AddParameterToList("Day", RM.GetString("Day"));
            base.AddParameterToList("Show_Weather_Table", this.OutputWeatherData);

            // Counts come from calc.ZoneResultsDict, not from the argument list. A section is
            // hidden when no zone of its type is present.
            int numMechVent = calc.ZoneResultsDict.Count(x => x.Value.SystemType == TM59SystemType.MechVent || x.Value.SystemType == TM59SystemType.MechCooled);
            base.AddParameterToList("HideMechVentResults", numMechVent == 0);

            int numNatVent = calc.ZoneResultsDict.Count(x => x.Value.SystemType == TM59SystemType.NatVent);
            base.AddParameterToList("HideNatVentResults", numNatVent == 0);

            base.AddParameterToList("MechVentResultsTitle", RM.GetString("TM59_MechVentResultsTitle"));
            base.AddParameterToList("NatVentResultsTitle", RM.GetString("TM59_NatVentResultsTitle"));
            base.AddParameterToList("OccupiedHours", RM.GetString("TM52_OccupiedSummerHours"));
            base.AddParameterToList("Result", RM.GetString("TM52_Result"));
            base.AddParameterToList("RoomUse", RM.GetString("TM59_RoomUse"));
            base.AddParameterToList("TBDNameLabel", RM.GetString("BuildingDesignerFile"));
            base.AddParameterToList("TSDNameLabel", RM.GetString("SimulationResultsFile"));

            // The communal criterion D table is hidden when no zone has the Communal system type.
            int numCritD = calc.ZoneResultsDict.Count(x => x.Value.SystemType == TM59SystemType.Communal);
            base.AddParameterToList("HideCritDResult", numCritD == 0);

            // Chart and weather labels are added only in summary mode, so the day-by-day report
            // gets none of them. When weather output is off or the lookup failed, the chart title
            // is the prefix followed by a trailing space.
            if (!dayByDay)
            {
                base.AddParameterToList("ChartTitle", RM.GetString("TM52_WeatherChartTitlePrefix") + " " + weatherYearName);
                base.AddParameterToList("theta_ed", RM.GetString("TM52_ThetaEd"));
                base.AddParameterToList("theta_max", RM.GetString("TM52_ThetaMax"));
                base.AddParameterToList("theta_rm", RM.GetString("TM52_ThetaRm"));
                base.AddParameterToList("theta_upp", RM.GetString("TM52_ThetaUpp"));
                base.AddParameterToList("HoursExceedance", "Criterion A Result");
                base.AddParameterToList("IncorrectZoneSetup", RM.GetString("TM59_IncorrectZoneSetup"));
                base.AddParameterToList("TemperatureAxis", RM.GetString("TM52_Temperature_C"));
                base.AddParameterToList("WeatherData", RM.GetString("TM59_WeatherData"));
                base.AddParameterToList("MaxExceedableHours", RM.GetString("TM52_MaxExceedableHours"));
                base.AddParameterToList("MechVentCritD", "Criterion B Days Exceeded");
                base.AddParameterToList("CommunalAreasResultsTitle", RM.GetString("CommunalAreasResults"));
            }
        }
    }
}
