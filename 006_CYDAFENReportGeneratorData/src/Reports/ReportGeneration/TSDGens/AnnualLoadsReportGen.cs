/*
 * Turns per-zone load results from a thermal simulation file into the rows and labels of an annual
 * loads report. GenerateReportData runs AnnualLoadsCalc through the base SetupAndRunCalculation,
 * which first replaces the parameter and data source lists with fresh ones. Only after that are
 * zone-by-zone rows, building-wide rows and text parameters added to those lists. The reporting
 * options, the multiplicity map and the three period lists are shared state that every row builder
 * reads. ProduceReportFile then hands the filled lists to the base GenerateReportDoc, choosing
 * page orientation from LoadsPerUnitArea.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using TAS3D;
using TBD;
using TSD;
using CYDAFEN.ReportGenerator.Data.ArgClasses;
using CYDAFEN.ReportGenerator.Data.CalculationClasses;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses;
using CYDAFEN.ReportGenerator.Data.Enums;
using CYDAFEN.ReportGenerator.Data.Reports.Datasets.TSDDatasets;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using static CYDAFEN.ReportGenerator.Data.HelperMethods.RM;
using static CYDAFEN.ReportGenerator.Data.HelperMethods.TimePeriods;

namespace CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration.TSDGens
{
    /// <summary>
    /// Feeds two data sources to the report: one holds per-zone rows and the other holds
    /// building-wide rows. A granularity set to BuildingBreakdown adds rows only to the building
    /// source, ZoneByZoneBreakdown adds rows only to the zone source, All adds to both, and any
    /// other value adds to neither.
    /// </summary>
    public class AnnualLoadsReportGen : TSDBaseReportGen
    {
        #region Properties
        /// <summary>
        /// If true, results are calculated in W/sq.m instead of kWh/yr
        /// </summary>
        public bool LoadsPerUnitArea { get; }

        /// <summary>
        /// The way the monthly results for the zones/building should be displayed.
        /// </summary>
        public AnnualLoadsReportingOptions MonthlyOutput { get; }

        /// <summary>
        /// The way the weekly results for the zones/building should be displayed.
        /// </summary>
        public AnnualLoadsReportingOptions WeeklyOutput { get; }

        /// <summary>
        /// The way the daily results for the zones/building should be displayed.
        /// </summary>
        public AnnualLoadsReportingOptions DailyOutput { get; }

        /// <summary>
        /// A dictionary which maps a zone's unique Id to the zone's multiplicity. Used as multipliers when
        /// finding the weighted heating, cooling, etc. loads across the entire building.
        /// </summary>
        public Dictionary<Guid, int> MultiplicityDict { get; }

        /// <inheritdoc/>
        public override string ReportEmbeddedResource { get; }

        #endregion

        /// <summary>
        /// These period lists are built once per instance, and the row builders walk them in the
        /// order the TimePeriods helpers return them.
        /// </summary>
        private readonly List<TimePeriod> _months = GetListOfMonths();
        private readonly List<TimePeriod> _weeks = GetListOfWeeks();
        private readonly List<TimePeriod> _days = GetListOfDays();

        #region Constructors and Basic Methods

        /// <summary>
        /// Initialises an instance of a Monthly Load Report Generator class, which can produce a report on
        /// month-by-month loads taken from .tsd thermal simulation result files.
        /// </summary>
        /// <param name="args">Containing all the arguments as specified in their class definitions.</param>
        /// <exception cref="ArgumentNullException"></exception>
        public AnnualLoadsReportGen(AnnualLoadsReportArgs args)
            : base(args?.TSDDoc, args?.TheZones, args?.TSDpath)
        {
            // When args is null, the null-conditional on args also lands here, so a missing
            // argument object and a missing map raise the same exception.
            if (args?.MultiplicityDict == null)
                throw new ArgumentNullException(nameof(MultiplicityDict));

            MultiplicityDict = args.MultiplicityDict;
            DailyOutput = args.DailyOutput;
            MonthlyOutput = args.MonthlyOutput;
            WeeklyOutput = args.WeeklyOutput;
            LoadsPerUnitArea = args.LoadsPerUnitArea;

            // The per-area mode selects a different RDLC layout, and ProduceReportFile renders
            // that mode in landscape, so the two choices must stay paired.
            if (this.LoadsPerUnitArea)
            {
                ReportEmbeddedResource = "CYDAFEN.ReportGenerator.Data.Reports.RDLCs.TSDReports.rptAnnualLoadsLscp.rdlc";
            }
            else
            {
                ReportEmbeddedResource = "CYDAFEN.ReportGenerator.Data.Reports.RDLCs.TSDReports.rptAnnualLoads.rdlc";
            }
        }

        /// <inheritdoc/>
        public override string ReportName => RM.GetString("AnnualLoads_ReportName");

        /// <inheritdoc/>
        public override void GenerateReportData(IProgress<int> progress)
        {
            // Initialise a list of zone loads needed from the .tsd file and run the Annual Load Calculation.
            var LoadsToGet = new List<tsdZoneArray>()
            {
                tsdZoneArray.heatingLoad,
                tsdZoneArray.coolingLoad,
                tsdZoneArray.latentAdditionLoad,
                tsdZoneArray.latentRemovalLoad,
                tsdZoneArray.solarGain,
                tsdZoneArray.lightingGain,
                tsdZoneArray.occupantSensibleGain,
                tsdZoneArray.equipmentSensibleGain
            };

            // The calculation is handed exactly the eight zone arrays that the row builders later
            // sum, so any load read below must also appear in LoadsToGet.
            var AllZoneCalcObj = new AnnualLoadsCalc(_tsddoc, _theZones, LoadsToGet);
            // SetupAndRunCalculation resets ParametersList and DataSourceList before running, so
            // every data source and parameter added before this call would be lost.
            SetupAndRunCalculation(AllZoneCalcObj);

            // Set up TasUnitHelper class instances to get the correct display values, respecting the settings
            // from within the TAS model.
            var TuEnergy = new TasUnitHelper(TasConv.UnitType.typeThermalEnergyLarge);
            var TuByArea = new TasUnitHelper(TasConv.UnitType.typeConsumptionByArea);
            var TuRef = new TasUnitHelper(TasConv.UnitType.typeArea);

            // Only the zone rows switch to the by-area unit helper, while the building rows below
            // are always built with the energy helper.
            if (LoadsPerUnitArea)
            {
                GenerateZoneByZoneResults(AllZoneCalcObj.ZoneResultsDict, TuByArea, TuRef);
            }
            else
            {
                GenerateZoneByZoneResults(AllZoneCalcObj.ZoneResultsDict, TuEnergy, TuRef);
            }

            // The building breakdown needs the same per-zone result objects, and its data source
            // is added after the zone source in DataSourceList.
            GenerateBuildingBreakdownResults(AllZoneCalcObj.ZoneResultsDict, TuEnergy, TuRef);

            // Parameters are added last; they only label the report and do not depend on the data
            // sources.
            GenerateParameters(TuEnergy, TuRef);
        }

        private void GenerateBuildingBreakdownResults(Dictionary<string, AnnualLoadsZoneObj> calcResults,
            TasUnitHelper TuEnergy, TasUnitHelper TuArea)
        {
            var BuildingResults = new List<ObjAnnual>();

            // For example, when MonthlyOutput is ZoneByZoneBreakdown, this block is skipped, and
            // monthly rows appear only in the zone data source.
            if (MonthlyOutput == AnnualLoadsReportingOptions.BuildingBreakdown ||
                MonthlyOutput == AnnualLoadsReportingOptions.All)
            {
                foreach (var period in _months)
                {
                    var Res = CalculateBuildingResultForTimePeriod(calcResults, period, TuEnergy, TuArea);
                    if (Res != null)
                        BuildingResults.Add(Res);
                }
            }

            if (WeeklyOutput == AnnualLoadsReportingOptions.BuildingBreakdown ||
                WeeklyOutput == AnnualLoadsReportingOptions.All)
            {
                foreach (var period in _weeks)
                {
                    var Res = CalculateBuildingResultForTimePeriod(calcResults, period, TuEnergy, TuArea);
                    if (Res != null)
                        BuildingResults.Add(Res);
                }
            }

            if ((DailyOutput == AnnualLoadsReportingOptions.BuildingBreakdown ||
                DailyOutput == AnnualLoadsReportingOptions.All))
            {
                foreach (var period in _days)
                {
                    var Res = CalculateBuildingResultForTimePeriod(calcResults, period, TuEnergy, TuArea);
                    if (Res != null)
                        BuildingResults.Add(Res);
                }
            }
            // This data source is still added when no option requests building rows; in that case
            // the list is empty and the report simply gets no building rows.
            CreateAndAddDataSource("CYDAFEN_ReportGenerator_objAnnualPeriodSummary", BuildingResults);
        }

        /// <summary>
        /// Returns null when the period has no calculated data, and the callers then drop that
        /// period. The partial-data check uses only the first zone's heating array, while totals
        /// sum every zone.
        /// </summary>
        private ObjAnnual CalculateBuildingResultForTimePeriod(Dictionary<string, AnnualLoadsZoneObj> calcResults,
            TimePeriod period, TasUnitHelper TuEnergy, TasUnitHelper TuArea)
        {
            var dayRange = GetStartAndEndDayForTimePeriod(period);
            // First() throws on an empty dictionary, so at least one zone result is required. This
            // sample uses LoadsPerUnitArea only to decide whether data exists, because the totals
            // below always request absolute sums.
            var samplePeriod = calcResults.First().Value.SumResult(dayRange, tsdZoneArray.heatingLoad, LoadsPerUnitArea);
            if (!samplePeriod.sumCalculated) return null;
            // A building row represents the whole building, so its multiplicity is fixed at 1, and
            // the zone multiplicities are already folded into each total.
            var Result = new ObjAnnual
            {
                Name = period.ToFullString(), ResultPeriod = period, Multiplicity = 1,
                Category = period.GetReportingPeriodFromTimePeriod()
            };
            Result.PartialData = samplePeriod.partialResults;
            

            foreach (var zone in calcResults)
            {
                // Throws KeyNotFoundException if a zone's GUID is missing from MultiplicityDict.
                // Each zone's totals are scaled by its count. For example, a zone with heating sum
                // 5000 becomes 5, and with multiplicity 3 it adds 15 if the display conversion
                // leaves 5 unchanged.
                var MultipliedBy = MultiplicityDict[zone.Value.GUID];
                
                // Load is by default in kW, but in this case, we want it in kWh, hence the /1000.
                var Heating = zone.Value.SumResult(dayRange, tsdZoneArray.heatingLoad, false).sumResult / 1000;
                Result.Heating += TuEnergy.GetDisplayVal(Heating) * MultipliedBy;

                var Cooling = zone.Value.SumResult(dayRange, tsdZoneArray.coolingLoad, false).sumResult / 1000;
                Result.Cooling += TuEnergy.GetDisplayVal(Cooling) * MultipliedBy;
                
                var humidify = zone.Value.SumResult(dayRange, tsdZoneArray.latentAdditionLoad, false).sumResult / 1000;
                Result.Humidify += TuEnergy.GetDisplayVal(humidify) * MultipliedBy;
                
                var dehumidify = zone.Value.SumResult(dayRange, tsdZoneArray.latentRemovalLoad, false).sumResult / 1000;
                Result.Dehumidify += TuEnergy.GetDisplayVal(dehumidify) * MultipliedBy;

                var Solar = zone.Value.SumResult(dayRange, tsdZoneArray.solarGain, false).sumResult / 1000;
                Result.Solar += TuEnergy.GetDisplayVal(Solar) * MultipliedBy;

                var Lighting = zone.Value.SumResult(dayRange, tsdZoneArray.lightingGain, false).sumResult / 1000;
                Result.Lighting += TuEnergy.GetDisplayVal(Lighting) * MultipliedBy;

                var Occupancy = zone.Value.SumResult(dayRange, tsdZoneArray.occupantSensibleGain, false).sumResult / 1000;
                Result.Occupancy += TuEnergy.GetDisplayVal(Occupancy) * MultipliedBy;

                var Equipment = zone.Value.SumResult(dayRange, tsdZoneArray.equipmentSensibleGain, false).sumResult / 1000;
                Result.Equipment += TuEnergy.GetDisplayVal(Equipment) * MultipliedBy;
                
                // The raw lighting, occupancy and equipment values are added before conversion and
                // are then converted once, unlike zone rows, which sum values that have already
                // been converted.
                var Int = Lighting + Occupancy + Equipment;
                Result.Internal += TuEnergy.GetDisplayVal(Int) * MultipliedBy;
                
                // Floor area is weighted by multiplicity as well, so the building row's area
                // matches the weighted loads.
                Result.FloorArea += TuArea.GetDisplayVal(zone.Value.FloorArea) * MultipliedBy;
            }
            return Result;
        }

        /// <summary>
        /// The rows for each zone stay together in the list, in this order: the annual row, then
        /// months, then weeks, then days, each filtered by its own reporting option.
        /// </summary>
        private void GenerateZoneByZoneResults(Dictionary<string, AnnualLoadsZoneObj> calcResults,
            TasUnitHelper TuEnergy, TasUnitHelper TuArea)
        {
            var ObjList = new List<ObjAnnual>();

            foreach (var zoneResults in calcResults)
            {
                // Creates an ObjAnnual with total values of heating, cooling, etc.
                var Result = CreateResultsObject(TimePeriod.Annual, zoneResults.Value, TuEnergy, TuArea);
                ObjList.Add(Result);


                if (MonthlyOutput == AnnualLoadsReportingOptions.ZoneByZoneBreakdown ||
                    MonthlyOutput == AnnualLoadsReportingOptions.All)
                {
                    foreach (var period in _months)
                    {
                        Result = CreateResultsObject(period, zoneResults.Value, TuEnergy, TuArea);
                        if (Result != null)
                            ObjList.Add(Result);
                    }
                }

                if (WeeklyOutput == AnnualLoadsReportingOptions.ZoneByZoneBreakdown ||
                    WeeklyOutput == AnnualLoadsReportingOptions.All)
                {
                    foreach (var period in _weeks)
                    {
                        Result = CreateResultsObject(period, zoneResults.Value, TuEnergy, TuArea);
                        // Week 53 is always flagged as partial when it has data, overriding the
                        // partial flag that SumResult reported.
                        if (period == TimePeriod.Week53 && Result != null) Result.PartialData = true;
                        if (Result != null)
                            ObjList.Add(Result);
                    }
                }

                if (DailyOutput == AnnualLoadsReportingOptions.ZoneByZoneBreakdown ||
                    DailyOutput == AnnualLoadsReportingOptions.All)
                {
                    foreach (var period in _days)
                    {
                        Result = CreateResultsObject(period, zoneResults.Value, TuEnergy, TuArea);
                        if (Result != null)
                            ObjList.Add(Result);
                    }
                }
            }

            CreateAndAddDataSource("CYDAFEN_ReportGenerator_objAnnual", ObjList);
        }

        /// <summary>
        /// Builds one zone's row for one period, and returns null when the heating sum for that
        /// period was not calculated. LoadsPerUnitArea is passed to every SumResult call, so in
        /// per-area mode each value is already per unit of floor area.
        /// </summary>
        private ObjAnnual CreateResultsObject(TimePeriod period, AnnualLoadsZoneObj results,
            TasUnitHelper TuEnergy, TasUnitHelper TuArea)
        {
            // Get the start and end day for the current period, and then sum the loads for the given period.
            var dayRange = GetStartAndEndDayForTimePeriod(period);

            var Heating = results.SumResult(dayRange, tsdZoneArray.heatingLoad, LoadsPerUnitArea);
            if (!Heating.sumCalculated) return null;

            var Result = new ObjAnnual
            {
                Name = results.Name,
                ResultPeriod = period,
                FloorArea = TuArea.GetDisplayVal(results.FloorArea),
                PartialData = Heating.partialResults,
                Category = period.GetReportingPeriodFromTimePeriod()
            };

            // There are some results that apply for each zone, rather than period by period.
            Result.Multiplicity = MultiplicityDict[results.GUID];
            // This gives the zone's position in _orderedZoneNameList for sorting in the report,
            // and it is -1 if the name is absent from that list.
            Result.ZoneNameOrder = _orderedZoneNameList.IndexOf(results.Name);

            var heat = Heating.sumResult / 1000;
            Result.Heating = TuEnergy.GetDisplayVal(heat);

            var cool = results.SumResult(dayRange, tsdZoneArray.coolingLoad, LoadsPerUnitArea).sumResult / 1000;
            Result.Cooling = TuEnergy.GetDisplayVal(cool);
                
            var humidify = results.SumResult(dayRange, tsdZoneArray.latentAdditionLoad, LoadsPerUnitArea).sumResult / 1000;
            Result.Humidify = TuEnergy.GetDisplayVal(humidify);
                
            var dehumidify = results.SumResult(dayRange, tsdZoneArray.latentRemovalLoad, LoadsPerUnitArea).sumResult / 1000;
            Result.Dehumidify = TuEnergy.GetDisplayVal(dehumidify);

            var solar = results.SumResult(dayRange, tsdZoneArray.solarGain, LoadsPerUnitArea).sumResult / 1000;
            Result.Solar = TuEnergy.GetDisplayVal(solar);

            var light = results.SumResult(dayRange, tsdZoneArray.lightingGain, LoadsPerUnitArea).sumResult / 1000;
            Result.Lighting = TuEnergy.GetDisplayVal(light);

            var occ = results.SumResult(dayRange, tsdZoneArray.occupantSensibleGain, LoadsPerUnitArea).sumResult / 1000;
            Result.Occupancy = TuEnergy.GetDisplayVal(occ);

            var equip = results.SumResult(dayRange, tsdZoneArray.equipmentSensibleGain, LoadsPerUnitArea).sumResult / 1000;
            Result.Equipment = TuEnergy.GetDisplayVal(equip);
                
            // Internal is the sum of the values already converted for display, so it matches the
            // three columns shown beside it.
            Result.Internal = Result.Lighting + Result.Occupancy + Result.Equipment;

            return Result;
        }
        #endregion

        /// <inheritdoc/>
        public override void ProduceReportFile(ExportFileFormat export, string filepath, bool overwriteExistingDoc)
        {
            // In per-area mode the report is rendered in landscape (isPortrait false), and
            // otherwise in portrait, which matches the layout chosen in the constructor.
            if (LoadsPerUnitArea)
            {
                GenerateReportDoc(export, filepath, false, overwriteExistingDoc);
            }
            else
            {
                GenerateReportDoc(export, filepath, true, overwriteExistingDoc);
            }
        }

        #region ReportViewer Methods
        /// <summary>
        /// Parameter names must match the names declared in the RDLC layout. Most values are
        /// localized labels looked up through GetString.
        /// </summary>
        private void GenerateParameters(TasUnitHelper TuEnergy, TasUnitHelper TuArea)
        {
            AddParameterToList("FilePath", TSDFilePath);
            // Backslashes become " / " before the split, so "C:\proj\model.tsd" gives "C: / proj /
            // model.tsd", and Last() returns " model.tsd" with its leading space.
            AddParameterToList("FileName", TSDFilePath.Replace("\\", " / ").Split('/').Last());
            AddParameterToList("ReportName", ReportName);
            AddParameterToList("GraphName", GetString("AnnualLoads_TotalAnnualLoads"));

            AddParameterToList("Heating", GetString("AnnualLoads_Heating"));
            AddParameterToList("Cooling", GetString("AnnualLoads_Cooling"));
            AddParameterToList("Humidify", GetString("AnnualLoads_Humidify"));
            AddParameterToList("Dehumidify", GetString("AnnualLoads_Dehumidify"));
            AddParameterToList("Solar", GetString("AnnualLoads_Solar"));
            AddParameterToList("Lighting", GetString("AnnualLoads_Lighting"));
            AddParameterToList("Occupancy", GetString("AnnualLoads_Occupancy"));
            AddParameterToList("Equipment", GetString("AnnualLoads_Equipment"));
            AddParameterToList("Internal", GetString("AnnualLoads_Internal"));

            AddParameterToList("Multiplicity", GetString("AnnualLoads_Multiplicity"));
            AddParameterToList("Zone_Name", GetString("AnnualLoads_ZoneName"));
            AddParameterToList("Total", GetString("AnnualLoads_Total"));

            AddParameterToList("Zone_Breakdown", GetString("AnnualLoads_ZoneBreak"));
            AddParameterToList("Loads_for", GetString("AnnualLoads_LoadsFor"));
            AddParameterToList("Building_Breakdown", GetString("AnnualLoads_BuildingBreakdown"));

            AddParameterToList("TotalNoMultn", GetString("AnnualLoads_TotalNoMultn"));
            AddParameterToList("PartialDataExplanation", GetString("AnnualLoads_PartialData"));

            // The per-area label is formatted from both the energy and area display units, and
            // only this mode adds a Floor_Area parameter.
            if (this.LoadsPerUnitArea)
            {
                AddParameterToList("Load", FmtStr("AnnualLoads_LoadPerFloorArea", TuEnergy.GetDisplayUnit(), TuArea.GetDisplayUnit()));
                AddParameterToList("Floor_Area", FmtStr("AnnualLoads_FloorArea", TuArea.GetDisplayUnit()));
            }
            else
            {
                AddParameterToList("Load", FmtStr("AnnualLoads_Load", TuEnergy.GetDisplayUnit()));
            }
        }
        #endregion
    }
}
