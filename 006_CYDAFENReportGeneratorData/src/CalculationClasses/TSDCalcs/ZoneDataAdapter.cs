/*
 * Wraps a TSD zone behind IZoneDataAdapter, passing properties and surface lookups through and
 * turning daily results into zero-based float arrays.
 */
using System;
using TSD;

namespace CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
{
    public class ZoneDataAdapter : IZoneDataAdapter
    {
        private readonly ZoneData _zone;

        public string Name => _zone?.name ?? "Unknown Zone";
        /// <summary>
        /// Setters write through to the wrapped ZoneData.
        /// </summary>
        public string name { get => _zone.name; set => _zone.name = value; }

        public string zoneGUID { get => _zone.zoneGUID; set => _zone.zoneGUID = value; }
        public double floorArea => _zone.floorArea;
        public double volume => _zone.volume;

        public ZoneDataAdapter(ZoneData zone)
        {
            _zone = zone ?? throw new ArgumentNullException(nameof(zone));
        }

        public ZoneData GetRawZone() => _zone;

        public float[] GetDailyZoneResult(int day, tsdZoneArray key)
        {
            // The key enum is passed by its integer value; a null result throws
            // InvalidOperationException naming the day, key and zone.
            var rawResult = (Array)_zone.GetDailyZoneResult(day, (int)key);

            if(rawResult == null)
            {
                throw new InvalidOperationException($"No results found for day {day} and key {key} in zone {_zone.name}.");

            }
                float[] tSDResultValues = new float[rawResult.Length];
            // The source array is read from index 1, so element i+1 lands in slot i; each element
            // is unboxed as float, so it must be stored as one.
            for(int i = 0; i < rawResult.Length; i++) { 
                tSDResultValues[i] = (float)rawResult.GetValue(i+1);
            }


            return tSDResultValues;            
        }

        public SurfaceData GetSurfaceData(int i)
        {
            return _zone.GetSurfaceData(i);
        }
    }
}
