/*
 * Holds the colour bar legend options for a zone plan: which colour map is active, whether its
 * value range is fixed or dynamic, and how the legend is sized, lettered and shown. The colour map
 * is stored as an enum choice and only turned into an int[,] table when CurrentColourMap is read,
 * except for a custom table, which is kept as passed. Font and text brush fall back to defaults
 * lazily, so a null assigned to either is replaced on its next read.
 */
using System.Drawing;

namespace CYDAFEN.Controls.TasDrawZones
{
    public class ColourBarSettings
    {
        /// <summary>
        /// Dynamic by default; minVal and maxVal stay 0 until SetModeStatic supplies them.
        /// </summary>
        private RangeMode colourBarRangeMode = RangeMode.Dynamic;
        private float minVal;
        private float maxVal;
        private ColourMaps colourMap = ColourMaps.Gray;
        /// <summary>
        /// Only filled by SetCustomColourMap; built-in maps are never cached here.
        /// </summary>
        private int[,] currentColourMap;
        private float widthFraction = 0.1f;
        private Font font;
        private Brush textColour;
        private bool isVisible = true;
        private int numCbarSquares = 10;
        private string longestExpectedString;

        public void SetColourMap(ColourMaps map)
        {
            colourMap = map;
        }

        /// <summary>
        /// Switching to Custom and storing the table happen together, so CurrentColourMap returns
        /// this same array reference for Custom.
        /// </summary>
        public void SetCustomColourMap(int[,] map)
        {
            colourMap = ColourMaps.Custom;
            currentColourMap = map;
        }
        
        public int[,] CurrentColourMap
        {
            get
            {
                // A new ColourMap is constructed on every read, so built-in tables are produced
                // afresh each time rather than cached.
                ColourMap colmap = new ColourMap(64);
                switch (colourMap)
                {
                    case ColourMaps.Autumn:
                        return colmap.Autumn();
                    case ColourMaps.Cool:
                        return colmap.Cool();
                    case ColourMaps.Gray:
                        return colmap.Gray();
                    case ColourMaps.Hot:
                        return colmap.Hot();
                    case ColourMaps.Jet:
                        return colmap.Jet();
                    case ColourMaps.Spring:
                        return colmap.Spring();
                    case ColourMaps.Summer:
                        return colmap.Summer();
                    case ColourMaps.Winter:
                        return colmap.Winter();
                    // Returns the stored array, which is null if Custom was chosen through
                    // SetColourMap before any table was stored.
                    case ColourMaps.Custom:
                        return currentColourMap;
                    case ColourMaps.tjetInv:
                        return colmap.TJetInv();
                    case ColourMaps.NewRainbowColours:
                        return colmap.NewRainbowColours();
                    // Any enum value not listed above falls back to Gray.
                    default:
                        return colmap.Gray();
                }
            }
        }

        public ColourMaps CurrentColourMapName
        {
            get { return colourMap; }
        }

        public Font Font
        {
            get
            {
                if (font == null)
                {
                    font = new Font(FontFamily.GenericSansSerif, 8);
                }
                return font;
            }
            set { font = value; }
        }

        public Brush TextColur
        {
            get 
            {
                if (textColour == null)
                {
                    textColour = Brushes.Black;
                }
                return textColour; 
            }
            set { textColour = value; }
        }

        public float WidthFraction
        {
            get { return widthFraction; }
            set { widthFraction = value; }
        }

        public bool IsVisible
        {
            get { return isVisible; }
            set { isVisible = value; }
        }

        /// <summary>
        /// Bounds are stored as given, with no check that Minval is below Maxval.
        /// </summary>
        public void SetModeStatic(float Minval, float Maxval)
        {
            colourBarRangeMode = RangeMode.Static;
            minVal = Minval;
            maxVal = Maxval;
        }

        /// <summary>
        /// Leaves the previous static bounds in place, so MinVal and MaxVal still return them after
        /// switching back.
        /// </summary>
        public void SetModeDynamic()
        {
            colourBarRangeMode = RangeMode.Dynamic;
        }

        public RangeMode Mode
        {
            get { return colourBarRangeMode; }
        }

        public float MinVal
        {
            get { return minVal; }
        }

        public float MaxVal
        {
            get { return maxVal; }
        }

        /// <summary>
        /// Default 10; the value is stored without validation.
        /// </summary>
        public int ColourbarSquareCount { get => numCbarSquares; set => numCbarSquares = value; }

        /// <summary>
        /// Gets or sets the longest expected string;
        /// This is supplied just for applications to get a rough margin for the legend so
        /// I dont calculate the actual heights and widths for models abd save time but provide roughs
        /// race style margins that will always keep the colour bar legend inside the parent.
        /// </summary>
        /// <value>
        /// The longest expected string.
        /// </value>
        public string LongestExpectedString { get => longestExpectedString; set => longestExpectedString = value; }
    }
}
