/*
 * Produces the tables and parameters for a TM59 overheating report from a TSD simulation. The
 * constructor keeps the zone arguments and sorts the zone names into the list that gives each row
 * its ZoneOrderInteger. It also rejects files without data for days 1 to 365. GenerateReportData
 * runs TM59Calc_2017, collects summer weather rows, and splits the zone results into natural and
 * mechanical ventilation rows. There is either one row per zone or one row per zone per day.
 * DayByDayBreakdown chooses the RDLC, the row shape and the parameter labels together, so all
 * three stay in step. Empty row lists become flags that hide the matching tables.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using CYDAFEN.ReportGenerator.Data.ArgClasses;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.Reports.Datasets.TPDDatasets;
using CYDAFEN.ReportGenerator.Data.Reports.Datasets.TSDDatasets;
using Microsoft.Reporting.WinForms;

// ReSharper disable IdentifierTypo
// ReSharper disable StringLiteralTypo

namespace CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration.TSDGens
{
    public class TM59ReportGen_2017 : TSDBaseReportGen, IReportGeneration
    {
        /// <summary>
        /// The constructor ensures this list is never null or empty.
        /// </summary>
        private readonly List<TM59Args> _TM59Zones;
        public AdaptiveOverheatBuildingCat BuildingCategory { get; }
        public bool DayByDayBreakdown { get; }
        public bool OutputWeatherData { get; }

        public override string ReportEmbeddedResource
        {
            get
            {
                // The same flag also picks the day rows and the day-by-day label set, so the
                // layout and the data always change together.
                if (DayByDayBreakdown)
                {
                    return "CYDAFEN.ReportGenerator.Data.Reports.RDLCs.TSDReports.rptTM59DayByDay_2017.rdlc";
                }

                return "CYDAFEN.ReportGenerator.Data.Reports.RDLCs.TSDReports.rptTM59_2017.rdlc";
            }
        }

        public override string ReportName => RM.GetString("TM59_2017_ReportName");

        public override void GenerateReportData(IProgress<int> progress)
        {
            var calc = new TM59Calc_2017(_tsddoc, _TM59Zones, BuildingCategory, false);
            // The calculation has to run before anything reads ZoneResultsDict or the daily
            // weather arrays.
            SetupAndRunCalculation(calc);

            var weatherObjList = new List<ObjTM52AdaptiveTemp>();
            // The base helper adds one row for each of days 121 to 273 (array indices 120 to 272),
            // with Theta_upp set 4.0 above that day's Theta_max.
            GenerateWeatherDataForReport(calc, ref weatherObjList);

            var natVentResultsList = new List<ObjTM59NatVent_2017>();
            var mechVentResultsList = new List<ObjTM59MechVent_2017>();

            // if day by day breakdown requested, modify source tables for calcs
            if (DayByDayBreakdown)
            {
                // In this mode each zone gives many rows, one per day in its range, rather than
                // one annual row.
                GenerateDayByDayZoneResults(calc, natVentResultsList, mechVentResultsList);
            }
            // otherwise do annual zone results
            else
            {
                // In this mode each zone gives exactly one row, in either the natural or the
                // mechanical list.
                GenerateAnnualZoneResults(calc, natVentResultsList, mechVentResultsList);
            }


            CreateAndAddDataSource("CYDAFEN_ReportGenerator_ObjTM52AdaptiveTemp", weatherObjList);
            CreateAndAddDataSource("CYDAFEN_ReportGenerator_ObjTM59NatVent", natVentResultsList);
            CreateAndAddDataSource("CYDAFEN_ReportGenerator_ObjTM59MechVent", mechVentResultsList);

            // If every zone is naturally ventilated, the mechanical list is empty, so
            // HideMechVentResults is sent as "True" and that table is hidden.
            var noNatVentFlag = natVentResultsList.Count == 0;
            var noMechVentFlag = mechVentResultsList.Count == 0;
            // The unit helper is used only to format the 26-degree labels in GenerateParameters.
            var tuTemp = new TasUnitHelper(TasConv.UnitType.typeTemperature);

            GenerateParameters(calc.TBDFilePath, calc.WeatherFileName, tuTemp, noNatVentFlag, noMechVentFlag);
        }


        public override void ProduceReportFile(ExportFileFormat export, string filepath, bool overwriteExistingDoc)
        {
            GenerateReportDoc(export, filepath, true, overwriteExistingDoc);
        }

        // Generate ZoneResults for annual TM59 as per standard
        private void GenerateAnnualZoneResults(TM59Calc_2017 calc, List<ObjTM59NatVent_2017> natVentResultsList, List<ObjTM59MechVent_2017> mechVentResultsList)
        {
            // Rows are added in dictionary order; the report sorts them by ZoneOrderInteger
            // instead.
            foreach (var obj in calc.ZoneResultsDict)
            {
                // The cast throws InvalidCastException if a result is not a TM59ZoneObj_2017.
                var zoneObj = (TM59ZoneObj_2017)obj.Value;

                // NatVent objects
                if (zoneObj.SystemType == TM59SystemType.NatVent)
                {
                    // ZoneOrderInteger is the zone's position in the sorted name list, and IndexOf
                    // returns -1 for a name that is not in it.
                    var natVentObj = new ObjTM59NatVent_2017(){
                        ZoneName = zoneObj.Name,
                        RoomUse = zoneObj.RoomUse.ToFullString(),
                        IsBedroom = zoneObj.RoomUse == TM59RoomUse.Bedroom,
                        ZoneOrderInteger = _orderedZoneNameList.IndexOf(zoneObj.Name),
                        OccSummerHours = zoneObj.SummerOccupiedHours,
                        MaxExceededHours = zoneObj.TM52C1MaxExceedableHours,
                        C1Hours = zoneObj.TM52C1Result,
                        BedroomNightOccupancy = zoneObj.TM59NatVentBedroomNightOccHours,
                        BedroomLimitingHours = zoneObj.TM59NatVentBedroomMaxExceedableHours,
                        BedroomHoursOverLimitingValue = zoneObj.TM59NatVentBedroomCriteriaResult,
                        HasPassed = zoneObj.HasPassed,
                        IncorrectZoneSetup = zoneObj.TM59NatVentBedroomSetupIncorrectly
                    };
                    natVentResultsList.Add(natVentObj);
                }
                // mechVent objects
                else
                {
                    // Any SystemType other than NatVent is reported here as mechanical
                    // ventilation.
                    var mechVentObj = new ObjTM59MechVent_2017(){
                        ZoneName = zoneObj.Name,
                        RoomUse = zoneObj.RoomUse.ToFullString(),
                        IsBedroom = zoneObj.RoomUse == TM59RoomUse.Bedroom,
                        ZoneOrderInteger = _orderedZoneNameList.IndexOf(zoneObj.Name),
                        TotalOccHours = zoneObj.TM59MechVentOccHours,
                        MaxExceedHours = zoneObj.TM59MechVentMaxExceedableHours,
                        HoursOver26 = zoneObj.TM59MechVentHoursOver26,
                        HasPassed = zoneObj.HasPassed,
                        IncorrectZoneSetup = zoneObj.TM59MechVentBedroomSetupIncorrectly
                    };
                    mechVentResultsList.Add(mechVentObj);
                }
            }
        }

        //
        // Generate day by day zone results
        //
        private void GenerateDayByDayZoneResults(TM59Calc_2017 calc, List<ObjTM59NatVent_2017> natVentResultsList, List<ObjTM59MechVent_2017> mechVentResultsList)
        {
            foreach (var obj in calc.ZoneResultsDict)
            {
                var theZone = (TM59ZoneObj_2017)obj.Value;
                var firstDayOfInscope = 1;
                // The loop below stops before this value, so the default range covers days 1 to
                // 365.
                var lastDayOfInscope = 366;

                // reduce the number of days checked for day by day by computing reduced range for determining actual summer period
                if (theZone.SystemType == TM59SystemType.NatVent && theZone.RoomUse != TM59RoomUse.Bedroom)
                {
                    // Only naturally ventilated rooms that are not bedrooms are cut down to the
                    // summer days, 121 to 273.
                    firstDayOfInscope = 121;
                    lastDayOfInscope = 274;
                }

                // The upper bound is exclusive: a full range gives 365 rows per zone, and the
                // summer range gives 273 - 121 = 152 rows (days 121 to 273 are 153 days).
                for (int i = firstDayOfInscope; i < lastDayOfInscope; i++)
                {

                    // NatVent zones
                    if (theZone.SystemType == TM59SystemType.NatVent)
                    {
                        // Object parameters here are modified from what is printed on the StandardFormat Report					
                        var natVentObj = new ObjTM59NatVent_2017(){
                            ZoneName = theZone.Name,
                            RoomUse = theZone.RoomUse.ToFullString(),
                            IsBedroom = theZone.RoomUse == TM59RoomUse.Bedroom,
                            ZoneOrderInteger = _orderedZoneNameList.IndexOf(theZone.Name),
                            OccSummerHours = theZone.GetSummerDayOccupiedHours(i),
                            MaxExceededHours = theZone.TM52C1MaxExceedableHours,
                            C1Hours = theZone.GetTM52C1DayResult(i),
                            BedroomNightOccupancy = theZone.GetTM59NatVentBedNightOccDayResult(i),
                            BedroomLimitingHours = theZone.TM59NatVentBedroomMaxExceedableHours,
                            BedroomHoursOverLimitingValue = theZone.GetTM59NatVentBedHoursOverDayResult(i),
                            HasPassed = theZone.HasPassed,
                            IncorrectZoneSetup = theZone.GetTM59NatVentBedroomSetupIncorrectlyDayResult(i),
                            Day = i,
                            PeakOperativeTemp = theZone.GetPeakOperativeTempForDay(i)
                        };

                        // HasPassed and the limiting-hour values are annual figures and are
                        // repeated on every day row, while the hour counts and the peak
                        // temperature are for day i.
                        natVentResultsList.Add(natVentObj);
                    }
                    // MechVent zones
                    else
                    {
                        // Object parameters here are modified from what is printed on the StandardFormat Report					
                        var mechVentRow = new ObjTM59MechVent_2017(){
                            ZoneName = theZone.Name,
                            RoomUse = theZone.RoomUse.ToFullString(),
                            IsBedroom = theZone.RoomUse == TM59RoomUse.Bedroom,
                            ZoneOrderInteger = _orderedZoneNameList.IndexOf(theZone.Name),
                            TotalOccHours = theZone.GetTM59MechVentOccHoursDayResult(i),
                            MaxExceedHours = theZone.TM59MechVentMaxExceedableHours,
                            HoursOver26 = theZone.GetTM59MechVentHoursOverDayResult(i),
                            HasPassed = theZone.HasPassed,
                            IncorrectZoneSetup = theZone.GetTM59MechVentBedroomSetupIncorrectlyDayResult(i),
                            Day = i,
                            PeakOperativeTemp = theZone.GetPeakOperativeTempForDay(i)
                        };

                        // As with the natural ventilation rows, the pass flag and the
                        // exceedable-hours limit are the annual values.
                        mechVentResultsList.Add(mechVentRow);
                    }

                }
            }
        }


        private void GenerateParameters(string TBDFilepath, string weatherDataName, TasUnitHelper tuTemp, bool hideNatVent, bool hideMechVent)
        {
            // specific to this report
            AddParameterToList("ReportName", ReportName);
            AddParameterToList("FilePath", TSDFilePath);
            // The path keeps only its last segment: "C:\Jobs\a.tsd" becomes "C: / Jobs / a.tsd",
            // and splitting on '/' leaves " a.tsd".
            AddParameterToList("FileName", TSDFilePath.Replace("\\", " / ").Split('/').Last());
            AddParameterToList("TSDNameLabel", RM.GetString("SimulationResultsFile"));
            AddParameterToList("TBDNameLabel", RM.GetString("BuildingDesignerFile"));
            // The TBD file name goes through the same trimming as the TSD name above.
            AddParameterToList("FileNameTBD", TBDFilepath.Replace("\\", " / ").Split('/').Last());
            AddParameterToList("ZoneName", RM.GetString("TM52_ZoneName"));
            AddParameterToList("ProjectDetailsTitle", RM.GetString("ProjectDetails"));
            AddParameterToList("DateLabel", RM.GetString("DateLabel"));
            AddParameterToList("Day", RM.GetString("Day"));

            // world-first: need to change theta parameters to not include RM; this is done because of the weird way RDL handles Greek characters
            AddParameterToList("theta_ed", RM.GetString("TM52_ThetaEd"));
            AddParameterToList("theta_rm", RM.GetString("TM52_ThetaRm"));
            AddParameterToList("theta_comf", RM.GetString("TM52_ThetaComf"));
            AddParameterToList("theta_max", RM.GetString("TM52_ThetaMax"));
            AddParameterToList("theta_upp", RM.GetString("TM52_ThetaUpp"));

            AddParameterToList("TemperatureAxis", RM.GetString("TM52_Temperature_C"));

            AddParameterToList("ChartTitle", RM.GetString("TM52_WeatherChartTitlePrefix") + " " + weatherDataName);
            AddParameterToList("WeatherData", RM.GetString("TM59_WeatherData"));
            // bool.ToString gives "True" or "False", and that string is what the RDLC receives.
            AddParameterToList("Show_Weather_Table", OutputWeatherData.ToString());

            // changed parameters from the TM52 equivalent page
            AddParameterToList("Building_Cat", BuildingCategory.ToFullString());
            AddParameterToList("Building_Cat_Label", RM.GetString("TM52_BuildingCategory"));
            AddParameterToList("OccupiedHours", RM.GetString("TM52_OccupiedSummerHours"));
            AddParameterToList("MaxExceedableHours", RM.GetString("TM52_MaxExceedableHours"));
            AddParameterToList("HoursExceedance", RM.GetString("TM52_C1"));
            AddParameterToList("Result", RM.GetString("TM52_Result"));

            // new params for TM52
            AddParameterToList("RoomUse", RM.GetString("TM59_RoomUse"));
            AddParameterToList("AnnualNightHours", RM.GetString("TM59_AnnualNightHours"));
            AddParameterToList("MaxExceedNightHours", RM.GetString("TM59_MaxExceedNightHours"));
            // Both labels format their resource string with 26.0 passed through GetDisplayVal,
            // plus the unit text from GetDisplayUnit.
            AddParameterToList("C2", RM.FmtStr("TM59_C2", tuTemp.GetDisplayVal(26.0).ToString(), tuTemp.GetDisplayUnit()));
            AddParameterToList("MechVentC1", RM.FmtStr("TM59_MechVentC1", tuTemp.GetDisplayVal(26.0).ToString(), tuTemp.GetDisplayUnit()));

            // These take the empty-list flags set in GenerateReportData and are sent as "True" or
            // "False".
            AddParameterToList("HideNatVentResults", hideNatVent.ToString());
            AddParameterToList("HideMechVentResults", hideMechVent.ToString());

            // changed to accommodate day-by-day breakdown
            if (DayByDayBreakdown)
            {
                // Only the day-by-day layout gets these labels; IncorrectZoneSetup is set in both
                // branches but uses different resource text.
                AddParameterToList("ResultsTitle", RM.GetString("TM52_DayByDayReportLabel"));
                AddParameterToList("Total", RM.GetString("TM52_Total"));
                AddParameterToList("PeakOp", RM.GetString("TM52_PeakOp"));
                AddParameterToList("NightHours", RM.GetString("TM59_NightHours"));
                AddParameterToList("DayByDayOccupiedHours", RM.GetString("TM59_OccupiedHours"));
                AddParameterToList("IncorrectZoneSetup", RM.GetString("TM59_IncorrectZoneSetupDay"));
                AddParameterToList("SystemType", RM.GetString("TM59_SystemType"));
                AddParameterToList("NatVentSysType", RM.GetString("TM59_NatVent"));
                AddParameterToList("MechVentSysType", RM.GetString("TM59_MechVent"));
            }
            else
            {
                // The annual layout has separate titles for the natural and mechanical tables, so
                // it needs these instead of ResultsTitle.
                AddParameterToList("NatVentResultsTitle", RM.GetString("TM59_NatVentResultsTitle"));
                AddParameterToList("MechVentResultsTitle", RM.GetString("TM59_MechVentResultsTitle"));
                AddParameterToList("AnnualOccupiedHours", RM.GetString("TM59_AnnualOccupiedHours"));
                AddParameterToList("IncorrectZoneSetup", RM.GetString("TM59_IncorrectZoneSetup"));
            }
        }


        /// <summary>
        /// The base constructor has already thrown on a null document or path before this body
        /// runs.
        /// </summary>
        public TM59ReportGen_2017(TSD.TSDDocument doc, List<TM59Args> theZones, string TSDpath, AdaptiveOverheatBuildingCat cat = AdaptiveOverheatBuildingCat.CategoryII, bool dayByDayBreakdown = false, bool outputWeatherData = false) : base(doc, TSDpath)
        {
            // A null list makes the first test false, because null == 0 is false, so the second
            // test catches it; null and empty both throw ArgumentNullException.
            if (theZones?.Count == 0 || theZones == null) { throw new ArgumentNullException(nameof(theZones)); }
            _TM59Zones = theZones;

            // to use by the list of Natural Vent zones
            _orderedZoneNameList = new List<string>();
            foreach (var argsObj in _TM59Zones)
            { _orderedZoneNameList.Add(argsObj.TSDZone.name); }
            // After sorting, a zone's index here is the ZoneOrderInteger on each of its rows.
            _orderedZoneNameList.Sort(new Comparers.NaturalComparer());

            // The simulation must cover day 1 through day 365, or construction fails with
            // ArgumentException.
            if (!HelperMethods.TSDChecks.TSDContainsDataForAnalysedPeriod(_tsddoc.SimulationData.firstDay, _tsddoc.SimulationData.lastDay, 1, 365))
            {
                throw new ArgumentException("TM59 calculations require a TSD file with data for the period from day 1 to day 365.");
            }

            // The settings are assigned only after every check has passed.
            BuildingCategory = cat;
            DayByDayBreakdown = dayByDayBreakdown;
            OutputWeatherData = outputWeatherData;
        }
    }
}
