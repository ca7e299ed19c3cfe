/*
 * Runs an adaptive overheating assessment over the summer days 121 to 273. The constructor
 * requires the simulation to cover that period, records the building category and wraps each zone
 * in a TM52ZoneObj keyed by GUID. RunAssessment first builds the weather arrays from the linked
 * TBD building file, then feeds every zone the summer days in order. Finally it passes the daily
 * maximum acceptable temperatures to each zone's overheating calculation. Protected members and
 * the parameterless constructor let a derived class reuse this flow.
 */
using System;
using System.Collections.Generic;
using TSD;
using System.Threading.Tasks;
using TBD;
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TSDCalc;
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.Controls;
using static CYDAFEN.ReportGenerator.Data.HelperMethods.TSDChecks;
using CYDAFEN.ReportGenerator.Data.Enums;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
{
    public class TM52Calc : ITSDCalc
    {

        #region ======================================= Private Props ==========================

        protected TSDDocument _m_TSDDoc;

        protected Dictionary<string, TSDZoneObj> _m_ReportedZones = new Dictionary<string, TSDZoneObj>();
        protected AdaptiveOverheatBuildingCat _m_BuildingCat = AdaptiveOverheatBuildingCat.CategoryII;

        /// <summary>
        /// Each array holds 273 entries, one per day from day 1 to day 273, stored at index day
        /// minus 1 by CalculateAdaptiveWeatherData.
        /// </summary>
        private double[] _m_AvgDryBulb = new double[273];
        private double[] _m_RunningMeanTemp = new double[273];
        private double[] _m_ComfortTemp = new double[273];
        protected double[] _m_MaxTemp = new double[273];
        protected AdaptOverheatType _m_Type;

        #endregion

        #region =============================== Public Properites ======================== 

        public double[] DailyAvgDryBulb { get { return _m_AvgDryBulb; } }
        public double[] DailyExtRunningMean { get { return _m_RunningMeanTemp;} }
        public double[] DailyMaxAcceptTemp { get { return _m_MaxTemp; } }
          

        public string WeatherFileName { get; private set; }
        public string TBDFilePath { get; private set; }

        public virtual Dictionary<string, TSDZoneObj> ZoneResultsDict {get { return _m_ReportedZones; } }

        #endregion

        #region ========================= Constructors ===================================
        public TM52Calc(TSDDocument tsdDoc, List<ZoneData> theZones, AdaptiveOverheatBuildingCat cat, bool isPSPB)
        {
            if (theZones?.Count == 0 || theZones == null) throw new ArgumentNullException(nameof(theZones));

            _m_TSDDoc = tsdDoc ?? throw new ArgumentNullException(nameof(tsdDoc));

            var _m_TSDSimStartDay = _m_TSDDoc.SimulationData.firstDay;
            var _m_TSDSimEndDay = _m_TSDDoc.SimulationData.lastDay;
            if(!TSDContainsDataForAnalysedPeriod(_m_TSDSimStartDay,_m_TSDSimEndDay, 121, 273))
            {
                throw new Exception("The TSD file does not contain data for the summer period, day 121 to 273. TSD file must contain simulation data for this whole period for an adaptive overheating calculation to be carried out.");
            }

            _m_BuildingCat = cat;
            
            // Only the PSBP flag changes the type; otherwise _m_Type keeps its default enum value.
            if (isPSPB)
            {
                _m_Type = AdaptOverheatType.PSBP;
            }
                      
            foreach (var theZone in theZones)
            {
                _m_ReportedZones.Add(theZone.zoneGUID, new TM52ZoneObj(new ZoneDataAdapter(theZone), _m_Type));
            }
        }

        protected TM52Calc() 
        { }
        #endregion

        #region =============================== Methods =============================

        public virtual void RunAssessment(bool runMultiThread)
        {
            // The weather arrays must be filled before zones are assessed, because _m_MaxTemp is
            // handed to every zone at the end.
            CalculateAdaptiveWeatherData();          

            if (runMultiThread)
            {
                // Days 121 to 273 inclusive are added in order; each day finishes for all zones
                // before the next one starts.
                for (int ii = 121; ii < 274; ii++)
                {
                    Parallel.ForEach(_m_ReportedZones, (_kvp) =>
                    {
                        _kvp.Value.AddResultsForDay(ii);
                    });
                }

                // Every value must be a TM52ZoneObj, or the cast throws InvalidCastException; the
                // public constructor only stores that type.
                Parallel.ForEach(_m_ReportedZones, (_kvp) => { ((TM52ZoneObj)_kvp.Value).CalculateAdaptOverheatResults(_m_MaxTemp); });
            }
            else
            {
                for (int ii = 121; ii < 274; ii++)
                {
                    foreach(var _kvp in _m_ReportedZones)
                    {
                        _kvp.Value.AddResultsForDay(ii);
                    }
                        
                }

                foreach(var _kvp in _m_ReportedZones)
                {
                    ((TM52ZoneObj)_kvp.Value).CalculateAdaptOverheatResults(_m_MaxTemp);
                }
            }
        }

        protected void CalculateAdaptiveWeatherData()
        {
            TBDFilePath = _m_TSDDoc.SimulationData.buildingPath;

            var tbdDoc = new TBDDocument();

            try
            {
                // A return value of 0 from openReadOnly is taken as failure to open the file.
                if (tbdDoc.openReadOnly(TBDFilePath) == 0)
                    throw new Exception($"Could not find/open the TBD file at {TBDFilePath}. Please make sure this file exists, or update the TBD file path in TSD.");
            }
            catch(Exception ex)
            {
                throw ex;
            }


            var weatherYear = tbdDoc.Building.GetWeatherYear();

            if (weatherYear == null) throw new Exception("The weather data could not be retreived from the TBD file.");

            double weightingFactor = 0.8;
            double temperatureRange = GetAcceptableTemperaureRangeFromBuildingCategory(_m_BuildingCat);

            // Each of the first 273 days is averaged over its 24 hourly dry-bulb values, e.g. a
            // day summing to 360 gives a mean of 15.
            for(int ii = 0; ii < 273; ii++)
            {
                var weatherDay = weatherYear.weatherDays(ii + 1); //1 indexed
                double avgDayDryBulb = 0;

                for(int jj = 1; jj < 25; jj++)
                {
                    avgDayDryBulb += weatherDay.dryBulb(jj); //1 indexed
                }

                _m_AvgDryBulb[ii] = avgDayDryBulb / 24;

                // The running mean needs seven prior days, so index 7 is seeded with a weighted
                // mean of indices 6 down to 0. The weights 1, 0.8, 0.6, 0.5, 0.4, 0.3 and 0.2 sum
                // to 3.8. Indices 0 to 6 keep a running mean, comfort and maximum temperature of
                // 0, and index 7 gets no comfort or maximum value.
                if(ii == 7)
                {                    
                    _m_RunningMeanTemp[ii] = ((_m_AvgDryBulb[ii - 1] + (weightingFactor * _m_AvgDryBulb[ii - 2]) +
                                                                    (0.6 * _m_AvgDryBulb[ii - 3]) +
                                                                    (0.5 * _m_AvgDryBulb[ii - 4]) +
                                                                    (0.4 * _m_AvgDryBulb[ii - 5]) +
                                                                    (0.3 * _m_AvgDryBulb[ii - 6]) +
                                                                    (0.2 * _m_AvgDryBulb[ii - 7])) / 3.8);
                    
                }
                else if(ii > 7)
                {
                    // From index 8 the mean updates exponentially: 0.2 of yesterday's average plus
                    // 0.8 of yesterday's running mean, e.g. 14 and 15 give 14.8. The comfort
                    // temperature is then 0.33 × 14.8 + 18.8 ≈ 23.68, and Category II adds 3 for a
                    // maximum of about 26.68.
                    _m_RunningMeanTemp[ii] = ((1 - weightingFactor) * _m_AvgDryBulb[ii - 1]) + (weightingFactor * _m_RunningMeanTemp[ii - 1]);
                    _m_ComfortTemp[ii] = 0.33 * _m_RunningMeanTemp[ii] + 18.8;

                    _m_MaxTemp[ii] = _m_ComfortTemp[ii] + temperatureRange;
                }
            }

            WeatherFileName = weatherYear.name;

            CYDAFEN.Controls.FileAccess.ClearCOMObject(tbdDoc); //Release the com object
        }

        public static int GetAcceptableTemperaureRangeFromBuildingCategory(AdaptiveOverheatBuildingCat cat)
        {
            switch (cat)
            {
                case AdaptiveOverheatBuildingCat.CategoryI:
                    return 2;
                case AdaptiveOverheatBuildingCat.CategoryII:
                    return 3;
                case AdaptiveOverheatBuildingCat.CategoryIII:
                    return 4;
                default:
                    throw new NotImplementedException("The given building category is not reconised!");
            }
        }
        #endregion
    }
}
