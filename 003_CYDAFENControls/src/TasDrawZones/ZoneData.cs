/*
 * Holds one zone's drawable content: name, area, wall segments, windows, point labels and a
 * lighting result grid per display kind. Collections are created lazily by their getters, so
 * ClearAll can null them and later reads still get empty lists. Listeners hear of changes through
 * DataChanged, but only ClearAll, the ZoneName setter and SetLightResult raise it; mutating the
 * lists, setting Area or calling AddLabel does not.
 */
using System;
using System.Collections.Generic;

namespace CYDAFEN.Controls.TasDrawZones
{
    public class ZoneData
    {
        private string zoneName = "Zone Name";
        private List<TasLine> zone_walls;
        private List<ZoneWindow> zone_windows;
        private double area;
        private List<PointLabel> labels;
        private Dictionary<ZoneResultDisplays, LightResult[,]> lightResults;

        /// <summary>
        /// Resets collections and results but leaves zoneName and area unchanged.
        /// </summary>
        public void ClearAll()
        {
            zone_walls = null;
            zone_windows = null;
            labels = null;
            lightResults = null;
            raiseDataChangedEvent();
        }


        public delegate void DataChangedEventHandler();

        public event DataChangedEventHandler DataChanged;

        private void raiseDataChangedEvent()
        {
            if (DataChanged != null) DataChanged();
        }


        /// <summary>
        /// Created with one key per ZoneResultDisplays value mapped to null, so indexing by any
        /// display never throws KeyNotFoundException; a display with no stored grid reads back as
        /// null.
        /// </summary>
        public Dictionary<ZoneResultDisplays, LightResult[,]> LightResults
        {
            get
            {
                if (lightResults == null)
                {
                    lightResults = new Dictionary<ZoneResultDisplays, LightResult[,]>();
                    foreach (ZoneResultDisplays zrd in Enum.GetValues(typeof(ZoneResultDisplays)))
                    {
                        lightResults.Add(zrd, null);
                    }
                }

                return lightResults;
            }
        }
        public List<TasLine> Zone_Walls
        {
            get
            {
                if (zone_walls == null)
                {
                    zone_walls = new List<TasLine>();
                }
                return zone_walls;
            }
            // Assigning null is allowed; the getter replaces it with a new empty list on the next
            // read.
            set { zone_walls = value; }
        }

        public List<ZoneWindow> Zone_Windows
        {
            get
            {
                if (zone_windows == null)
                {
                    zone_windows = new List<ZoneWindow>();
                }
                return zone_windows;
            }
            set { zone_windows = value; }
        }

        public string ZoneName
        {
            get { return zoneName; }
            set { 
                zoneName = value;
                raiseDataChangedEvent();
            }
        }

        public double Area
        {
            get { return area; }
            set { area = value; }
        }

        public List<PointLabel> Labels
        {
            get
            {
                if (labels == null)
                {
                    labels = new List<PointLabel>();
                }

                return labels;
            }
            set { labels = value; }
        }

        /// <summary>
        /// Gets the light result.
        /// </summary>
        /// <param name="disp">The disp.</param>
        /// <returns></returns>
        public LightResult[,] GetLightResult(ZoneResultDisplays disp)
        {
            // Goes through the property so the dictionary exists; returns null for a display never
            // set.
            return LightResults[disp];
        }

        /// <summary>
        /// SetLightResult raises DataChanged once the new grid is stored.
        /// </summary>
        public void SetLightResult(ZoneResultDisplays disp, LightResult[,] result)
        {
            // Overwrites any grid already stored for disp; passing null clears that display's
            // grid.
            LightResults[disp] = result;
            raiseDataChangedEvent();
        }

        public void AddLabel(float x, float y, string Label)
        {
            if (labels == null)
            {
                labels = new List<PointLabel>();
            }
            labels.Add(new PointLabel(x, y, Label));
        }
    }
}
