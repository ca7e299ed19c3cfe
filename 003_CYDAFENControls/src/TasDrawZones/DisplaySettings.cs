/*
 * Groups the drawing options for one ZonePlan: wall and window pens, footer text, label height,
 * edge offset, right-click menu choice, and the contour and colour bar settings objects. Contours
 * is built from the plan's zone data when the settings are created, while ColourBar starts with
 * its own defaults. Footer font and brush are created lazily, so assigning null restores the
 * default on the next read.
 */
using System.Drawing;
using System.Windows.Forms;


namespace CYDAFEN.Controls.TasDrawZones
{
    /// <summary>
    /// Used to control how the ZonePlan instance is displayed
    /// </summary>
    public class DisplaySettings
    {
        private float wallThickness = 2;
        private bool showFooter = false;
        private Font footerFont = null;
        private Brush footerColour = null;
        private Color wallColor = Color.LightSlateGray;
        private ZonePlan zoneData = null;
        private ContextMenuStrip customRightClickMenu = null;
        private Color windowColour = Color.Blue;
        private float windowThicness = 1;
        /// <summary>
        /// Default 30, stored without validation.
        /// </summary>
        private int edgeoffset = 30;
        private RightClickMenuType rightClickMenuType = RightClickMenuType.Default;

        /// <summary>
        /// Public field set once in the constructor from plan.Zone_data; reassigning it replaces
        /// the contour settings wholesale.
        /// </summary>
        public ContourSettings Contours;

        public ColourBarSettings ColourBar = new ColourBarSettings();

        public float LabelTextHeight { get; set; } = 0.3f;
        /// <summary>
        /// The plan must be non-null, since its Zone_data is read immediately to build Contours.
        /// </summary>
        public DisplaySettings(ZonePlan plan)
        {
            Contours = new ContourSettings(plan.Zone_data);
        }

        public Color WallColor
        {
            get { return wallColor; }
            set { wallColor = value; }
        }

        public float WallThickness
        {
            get { return wallThickness; }
            set { wallThickness = value; }
        }

        public bool ShowFooter
        {
            get { return showFooter; }
            set { showFooter = value; }
        }

        public Font FooterFont
        {
            get 
            {
                if (footerFont == null)
                {
                    // The size 6 is in pixels, not points, because GraphicsUnit.Pixel is given, so
                    // it does not follow the display scaling a point size would.
                    footerFont = new Font(FontFamily.GenericSansSerif, 6, FontStyle.Regular, GraphicsUnit.Pixel);
                }

                return footerFont; 
            }
            set { footerFont = value; }
        }

        public Brush FooterColour
        {
            get 
            {
                if (footerColour == null)
                {
                    footerColour = Brushes.Black;
                }
                return footerColour; 
            }
            set { footerColour = value; }
        }

        public Color WindowColour
        {
            get 
            {
                return windowColour;
            }
            set 
            {
                windowColour = value;
            }
        }

        public float WindowThicness
        {
            get { return windowThicness; }
            set { windowThicness = value; }
        }
        
        public RightClickMenuType RightClickMenuType
        {
            get { return rightClickMenuType; }
            set { rightClickMenuType = value; }
        }

        public ContextMenuStrip CustomRightClickMenu
        {
            get { return customRightClickMenu; }
            set { customRightClickMenu = value; }
        }

        public int Edgeoffset { get => edgeoffset; set => edgeoffset = value; }
    }
}
