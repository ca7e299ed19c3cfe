using System.Collections.Generic;
using System.Drawing;

namespace CYDAFEN.Controls.TasDrawZones
{
    /// <summary>One contour line: the value it follows and its colour.</summary>
    public class ContourLevel
    {
        public float Value { get; set; }
        public Color Colour { get; set; } = Color.Blue;

        public ContourLevel(float value, Color colour)
        {
            Value = value;
            Colour = colour;
        }
    }

    /// <summary>The contours a zone plan draws over its result grid; none until levels are added.</summary>
    public class ContourSettings
    {
        private readonly ZoneData zoneData;

        public List<ContourLevel> ContourLevels { get; set; } = new List<ContourLevel>();
        public ContourPlotMode ContourMode { get; set; } = ContourPlotMode.CurrentResult;
        public float ContourThickness { get; set; } = 1f;

        public ContourSettings(ZoneData zoneData)
        {
            this.zoneData = zoneData;
        }
    }
}
