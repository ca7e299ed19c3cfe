/*
 * Keeps a year of hourly results for one zone and its surfaces, for each registered result
 * variable. A subclass registers zone and surface variables, then AddResultsForDay reads each
 * day's values from the zone adapter and its surfaces into TSDYearlyZoneResultsHolder arrays. The
 * getters hand back whole years or single days. Surface data, floor area and volume are read from
 * the adapter and cached after their first successful read.
 */
using CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs;
using System;
using System.Collections.Generic;
using System.Linq;
using TSD;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TSDCalc
{
    public abstract class TSDZoneObj
    {
        protected string _m_Name;
        protected Guid _m_GUID;
        protected Dictionary<tsdZoneArray, TSDYearlyZoneResultsHolder> _m_zoneResults = new Dictionary<tsdZoneArray, TSDYearlyZoneResultsHolder>();
        /// <summary>
        /// The outer key is a surface index and the inner key the variable, so each surface gets
        /// its own holder per variable.
        /// </summary>
        protected Dictionary<int, Dictionary<tsdSurfaceArray, TSDYearlyZoneResultsHolder>> _m_surfaceResults = new Dictionary<int, Dictionary<tsdSurfaceArray, TSDYearlyZoneResultsHolder>>();

        protected IZoneDataAdapter _m_TSDZone;

        private List<TSD.SurfaceData> _m_surfaceDatas = new List<SurfaceData>();

        private double? _m_Floor_Area;
        private double? _m_Volume;

        public string Name { get { return _m_Name; } }
        public Guid GUID { get { return _m_GUID; } }
        /// <summary>
        /// Read from the adapter on first access and then cached. With no adapter, as after the
        /// parameterless constructor, it returns -1 and tries again on the next access. Volume
        /// follows the same rule.
        /// </summary>
        public double FloorArea { get { if (!_m_Floor_Area.HasValue) { _m_Floor_Area = _m_TSDZone?.floorArea; } if (_m_Floor_Area.HasValue) return _m_Floor_Area.Value; return -1; } }

        public double Volume { get { if (!_m_Volume.HasValue) { _m_Volume = _m_TSDZone?.volume; } if (_m_Volume.HasValue) return _m_Volume.Value; return -1; } }
        
        public TSDZoneObj(IZoneDataAdapter tsdZone)
        {
            if (tsdZone == null)
                throw new NullReferenceException("The tsdZone parameter cannot be null!");

            _m_Name = tsdZone.name;
            // new Guid throws FormatException when zoneGUID is not a valid GUID string.
            _m_GUID = new Guid(tsdZone.zoneGUID);
            _m_TSDZone = tsdZone;
        }
        protected TSDZoneObj() { }
        protected void AddResultVarToStorageDict(TSD.tsdZoneArray resultVar)
        {
            // A repeat registration is ignored, so hours already read are kept.
            if (!_m_zoneResults.ContainsKey(resultVar))
            {
                _m_zoneResults.Add(resultVar, new TSDYearlyZoneResultsHolder( resultVar));
            }
        }
        protected void AddResultVarToStorageDict(TSD.tsdSurfaceArray resultVar)
        {
            // Keys here are positions 0 to count - 1, while AddResultsForDay keys by surfaceNumber
            // - 1. They line up only when surfaces are numbered 1 to n in order. A zone with no
            // surfaces registers nothing.
            int surfaceCoutn = GetAllSurfaceDatas().Count;
            // Prints the first surface's number to the console; storage does not depend on it.
            if (surfaceCoutn > 0)
                Console.WriteLine(GetAllSurfaceDatas().First().surfaceNumber);
            for (int i = 0; i < surfaceCoutn; i++)
            {
                if (!_m_surfaceResults.ContainsKey(i))
                {


                    _m_surfaceResults[i] = new Dictionary<TSD.tsdSurfaceArray, TSDYearlyZoneResultsHolder>();
                     

                }
                if (!_m_surfaceResults[i].ContainsKey(resultVar))
                {
                    _m_surfaceResults[i].Add(resultVar, new TSDYearlyZoneResultsHolder(resultVar));
                }
            }

        }
        /// <summary>
        /// Returns the full 8760-value year array itself, not a copy, or null when the variable is
        /// not registered.
        /// </summary>
        protected double[] GetResultFromStorageDict(TSD.tsdZoneArray resultVar)
        {
            if(_m_zoneResults.ContainsKey(resultVar))
               return _m_zoneResults[resultVar].Results;

            return null;
        }
        


        /// <summary>
        /// Reads the results of the given day for every stored zone and surface result variable.
        /// </summary>
        /// <param name="day">Day of the year, from 1 to 365.</param>
        public void AddResultsForDay(int day)
        {
            if (day < 1 || day > 365)
            {
                throw new Exception("Day must be between 1 and 365.");
            }

            foreach (KeyValuePair<TSD.tsdZoneArray, TSDYearlyZoneResultsHolder> pair in _m_zoneResults)
            {
                // The adapter returns float[] directly, and addDayToResultsArray unboxes it
                // element by element.
                float[] results = _m_TSDZone.GetDailyZoneResult(day, pair.Key);

                pair.Value.addDayToResultsArray(results, day);

            }
            foreach (var surface in GetAllSurfaceDatas())
            {
                // A surface numbered 5 maps to key 4. A key with no entry gets an empty
                // dictionary, so that surface reads nothing.
                if (!_m_surfaceResults.ContainsKey(surface.surfaceNumber - 1))
                {
                    _m_surfaceResults[surface.surfaceNumber - 1] = new Dictionary<TSD.tsdSurfaceArray, TSDYearlyZoneResultsHolder>();
                }
                foreach (KeyValuePair<TSD.tsdSurfaceArray, TSDYearlyZoneResultsHolder> pair in _m_surfaceResults[surface.surfaceNumber - 1])
                {
                    // A non-array result becomes null through the as cast and makes
                    // addDayToResultsArray throw.
                    System.Array results = surface.GetDailySurfaceResult(day, (int)pair.Key) as System.Array;

                    pair.Value.addDayToResultsArray(results, day);

                }
            }

        }

        /// <summary>
        /// Queries surface 1, 2, 3 and so on until the adapter returns null, then keeps the list. A
        /// zone with no surfaces queries again on every call. The cached list itself is returned.
        /// </summary>
        public List<SurfaceData> GetAllSurfaceDatas()
        {
            if (_m_surfaceDatas.Count == 0)
            {

                int i = 1;
                SurfaceData d;
                do
                {

                    d = _m_TSDZone.GetSurfaceData(i);
                    if (d == null)
                        break;
                    _m_surfaceDatas.Add(d);
                    i++;

                } while (true);
            }

           
            return _m_surfaceDatas;
        }

        public double[] getResultsForDay(int day, TSD.tsdZoneArray resultVar)
        {
            if (day < 1 || day > 365)
            {
                throw new Exception("Day must be between 1 and 365.");
            }
            if (!_m_zoneResults.ContainsKey(resultVar))
            {
                return null;
            }

            // Returns a fresh 24-value copy for the day, or null for a variable that is not
            // registered.
            return _m_zoneResults[resultVar].RetreiveDayResultsFromResultsArray(day);
            
        }
        /// <summary>
        /// surfaceNumber is 1-based. An unknown surface returns null, while a known surface without
        /// resultVar registered throws KeyNotFoundException from the inner lookup.
        /// </summary>
        protected double[] getResultsForDay(int surfaceNumber, int day, TSD.tsdSurfaceArray resultVar)
        {
            if (day < 1 || day > 365)
            {
                throw new Exception("Day must be between 1 and 365.");
            }
            if (!_m_surfaceResults.ContainsKey(surfaceNumber - 1)) 
            {
                return null;
            }

            return _m_surfaceResults[surfaceNumber -1][resultVar].RetreiveDayResultsFromResultsArray(day);

        }
    }
}
