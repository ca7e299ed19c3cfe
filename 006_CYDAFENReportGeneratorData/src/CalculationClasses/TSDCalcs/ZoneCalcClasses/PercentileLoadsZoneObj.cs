/*
 * Computes percentiles of one hourly result variable for a zone, optionally over occupied hours
 * only. The array to analyse is built lazily on first use by AnalysedHours or GetPercentile. It is
 * then reused, so later calls see the same data. In occupied-only mode, hours without a positive
 * occupant sensible rate are held at zero.
 */
using CYDAFEN.ReportGenerator.Data.HelperMethods;
using CYDAFEN.ReportGenerator.Data.ResultExtraction.TSDCalc;
using System;
using TSD;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneCalcClasses
{
    public class PercentileLoadsZoneObj : TSDZoneObj
    {
        private double[] _arrayToAnalyse;
        public int TSDSimStartDay { get; }
        public int TSDSimEndDay { get; }
        public bool AnalyseOccupiedHoursOnly { get; }
        public tsdZoneArray ResultParam { get; }

        public int AnalysedHours
        {
            get
            {
                if (this._arrayToAnalyse == null)
                {
                    SetupArrayToAnalyse();
                }

                return ArrayMethods.ValuesBiggerThanZeroInArray(_arrayToAnalyse);
            }
        }

        public double GetPercentile(int percentile)
        {
            if (this._arrayToAnalyse == null)
            {
                SetupArrayToAnalyse();
            }

            return ArrayMethods.FindPercentileResult(_arrayToAnalyse, percentile, true);
        }

        private void SetupArrayToAnalyse()
        {
            if (AnalyseOccupiedHoursOnly)
            {
                // Hours whose occupancy rate is 0 or below are left at the default 0 rather than
                // removed, so the array always holds 8760 entries.
                _arrayToAnalyse = new double[8760];
                for (int i = 0; i < 8760; i++)
                {
                    if (GetResultFromStorageDict(tsdZoneArray.OccApparantSensibleRate)[i] > 0)
                    {
                        _arrayToAnalyse[i] = GetResultFromStorageDict(ResultParam)[i];
                    }
                }
            }
            else
            {
                _arrayToAnalyse = GetResultFromStorageDict(ResultParam);
            }
        }

        public PercentileLoadsZoneObj(IZoneDataAdapter tsdZone, tsdZoneArray resultParam, int TSDStartDay, int TSDEndDay, bool analyseOccHoursOnly) : base(tsdZone)
        {
            // Whether the day range is valid is decided by TSDChecks.ValidTSDStartAndEndDay; a
            // failing range throws ArgumentException.
            if (!TSDChecks.ValidTSDStartAndEndDay(TSDStartDay, TSDEndDay))
                throw new ArgumentException("Bad TSDStartDay or TSDEndDay");

            TSDSimEndDay = TSDEndDay;
            ResultParam = resultParam;
            TSDSimStartDay = TSDStartDay;
            AnalyseOccupiedHoursOnly = analyseOccHoursOnly;
            AddResultVarToStorageDict(resultParam);
            // The occupancy variable is registered only when occupied-only analysis needs it.
            if (analyseOccHoursOnly)
            {
                AddResultVarToStorageDict(tsdZoneArray.OccApparantSensibleRate);
            }
        }
    }
}
