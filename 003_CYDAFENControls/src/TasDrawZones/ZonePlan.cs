/*
 * Draws a plan view of one zone on an inner panel: a colour-mapped grid of light results, the wall
 * outline, windows as double lines, point labels, an optional footer, a colour bar and contour
 * lines. Every render goes through doPaint, which stores the panel's pixel size in fields, refits
 * the world view box to the walls in zoomAll, and then draws layers in a fixed order so the walls,
 * windows, colour bar and contours sit on top of the result fill. Point2D maps world coordinates
 * to pixels using the view centre and size fields, which all the drawing methods share. Bitmap
 * export reuses the same doPaint path with a bitmap Graphics.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Text;
using System.Windows.Forms;
using System.Linq;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;

namespace CYDAFEN.Controls.TasDrawZones
{
    /// <summary>
    /// Plan view of a zone and its light results.
    /// </summary>
    public partial class ZonePlan : UserControl
    {
        /// <summary>
        /// Backing field for Zone_data. The getter creates an empty ZoneData when this is null, so
        /// by the time addContours reads the field directly, zoomAll has already gone through the
        /// getter in the same paint.
        /// </summary>
        private ZoneData zone_data;
        private DisplaySettings dispSettings;
        /// <summary>
        /// Pixel position of the most recent left-button press on the panel, written by
        /// MouseDownEventHandler.
        /// </summary>
        private double mousex;
        private double mousey;
        /// <summary>
        /// Pixel height of footer text. It is measured on each paint before zoomAll, which uses it
        /// to reserve world space below the zone. While it is 0, zoomAll adds no footer space.
        /// </summary>
        private float footerStringHeight;
        /// <summary>
        /// Result set drawn by drawLightResults and named at the right of the footer.
        /// DisplayResults sets it; until then it holds the enum's default value.
        /// </summary>
        private ZoneResultDisplays currentDisplay;
        /// <summary>
        /// Value range mapped onto the colour map. drawLightResults fills it, and addColourBar
        /// reads it for its labels, so the bar shows the range from the same paint.
        /// </summary>
        private float cmapMax;
        private float cmapMin;
        /// <summary>
        /// Set to true once a Dynamic range has been computed. Cleared by DisplayResults so that
        /// the next paint rescans the data.
        /// </summary>
        private bool currentDisplayValid;
        /// <summary>
        /// Pixel sizes from the last doPaint. The panel size is the client size minus Edgeoffset on
        /// each side. Point2D, the footer and the colour bar all read the panel fields, so they
        /// only hold meaning after doPaint has run.
        /// </summary>
        private float pClientRectangleHeight;
        private float pClientRectangleWidth;
        private float pPanelWidth;
        private float pPanelHeight;
        /// <summary>
        /// Multiplier on the wall and window pen widths. The code here only uses its initial value
        /// of 1.
        /// </summary>
        private float scaleFactor = 1f;
        /// <summary>
        /// World-space view box as a centre plus width and height. The defaults span -0.1 to 1.1 on
        /// both axes, which frames the unit square drawn when there are no walls. zoomAll returns
        /// early in that case, so these defaults are kept.
        /// </summary>
        private float view_width = 1.2f;
        private float view_height = 1.2f;
        private float viewCentreX = 0.5f;
        private float viewCentreY = 0.5f;

        /// <summary>
        /// Builds the designer controls, creates the settings, switches on double-buffered user
        /// painting, and routes the panel's paint and mouse events to this class.
        /// </summary>
        public ZonePlan()
        {
            InitializeComponent();
            // The settings object must exist before the first paint, because doPaint and every
            // drawing helper read DisplaySettings.
            dispSettings = new DisplaySettings(this);
            SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.DoubleBuffer, true);
            // Add any constructor code after InitializeComponent call

            this.BackColor = Color.White;

            // All drawing happens in the panel's Paint event. The size passed to doPaint comes
            // from this control's ClientRectangle, not from the panel.
            drawingPanel.Paint += new PaintEventHandler(drawingPanelPaint);
            drawingPanel.BorderStyle =  BorderStyle.FixedSingle;
            drawingPanel.Anchor = AnchorStyles.Bottom;
            drawingPanel.Anchor = AnchorStyles.Left;
            drawingPanel.Anchor = AnchorStyles.Right;
            drawingPanel.Anchor = AnchorStyles.Top;
            drawingPanel.MouseDown += new MouseEventHandler(MouseDownEventHandler);
            drawingPanel.MouseMove += new MouseEventHandler(MouseMoveEventHandler);
            drawingPanel.MouseClick += new MouseEventHandler(MouseClickedEventHandler_Right);
            // A resize only invalidates the panel. The panel's position and size are recomputed
            // inside the next doPaint.
            SizeChanged += new EventHandler(drawingPanelResizedEventHandler);
        }
        private void drawingPanelResizedEventHandler(object sender, EventArgs e)
        {
            drawingPanel.Invalidate();

        }

        private void MouseDownEventHandler(object sender, MouseEventArgs e)
        {
            // Only left presses are recorded.
            if (e.Button == MouseButtons.Left)
            {
                mousex = e.X;
                mousey = e.Y;
            }
        }

        private void MouseMoveEventHandler(object sender, MouseEventArgs e)
        {
            // Moving with the left button held triggers a repaint of the whole panel.
            if (e.Button == MouseButtons.Left)
            {
                drawingPanel.Invalidate();
            }
        }

        private void MouseClickedEventHandler_Right(object sende, MouseEventArgs e)
        {
            // Any button other than the right one is ignored here.
            if (e.Button != MouseButtons.Right)
                return;

            // None shows nothing. Default builds a new menu for this control on every click.
            // Custom shows the menu set in the settings, or nothing when none is set. Any other
            // enum value throws.
            switch (this.DisplaySettings.RightClickMenuType)
            {
                case RightClickMenuType.None:
                    return;
                case RightClickMenuType.Default:
                    {
                        ContextMenuStrip menu = DefaultContextMenu.getContextMenu(this);
                        menu.Show(this, new Point(e.X, e.Y));
                        break;
                    }
                case RightClickMenuType.Custom:
                    {
                        if (this.DisplaySettings.CustomRightClickMenu == null)
                            return;

                        this.DisplaySettings.CustomRightClickMenu.Show(this, new Point(e.X, e.Y));
                        break;
                    }
                default:
                    throw new System.Exception("Unknown Menu Type.");
            }
        }

        void drawingPanelPaint(object sender, PaintEventArgs e)
        {
            // Passes this control's client size, so doPaint can size and place the panel before
            // drawing into it.
            doPaint(e.Graphics, ClientRectangle.Width, ClientRectangle.Height);

        }

        /// <summary>
        /// Order matters. The pixel fields are set first because Point2D and the layout helpers use
        /// them. calculateFooterHeight must run before zoomAll, which reads footerStringHeight.
        /// zoomAll must run before any drawing, because it sets the view box. Example: a 434 x 419
        /// client area with Edgeoffset 5 gives a 424 x 409 pixel panel.
        /// </summary>
        private void doPaint(Graphics g, float drawing_width, float drawing_height)
        {
            g.PageUnit = GraphicsUnit.Pixel;
            g.PageScale = 1;

            pClientRectangleHeight = drawing_height;
            pClientRectangleWidth = drawing_width;
            pPanelWidth = pClientRectangleWidth - 2 * DisplaySettings.Edgeoffset;
            pPanelHeight = pClientRectangleHeight - 2 * this.DisplaySettings.Edgeoffset;
            // The panel is moved and resized from inside a paint, so its geometry always follows
            // this control's current size. Export calls also resize it.
            drawingPanel.Left = this.DisplaySettings.Edgeoffset;
            drawingPanel.Top = this.DisplaySettings.Edgeoffset;
            drawingPanel.Width = (int)pPanelWidth;
            drawingPanel.Height = (int)pPanelHeight;

            // Quality settings for walls, text and contours. drawLightResults briefly switches
            // smoothing to HighSpeed for the cell fill.
            g.SmoothingMode = SmoothingMode.AntiAlias;
            g.InterpolationMode = InterpolationMode.HighQualityBicubic;
            g.PixelOffsetMode = PixelOffsetMode.HighQuality;
            g.TextRenderingHint = TextRenderingHint.AntiAliasGridFit;

            calculateFooterHeight(g);
            zoomAll();
            addFooter(g);

            // Results are drawn first so the later layers overlay the colour fill.
            drawLightResults(g, this.currentDisplay);
            List<PointF> wall_points = drawZoneWalls(g, Zone_data.Zone_Walls);
            drawZoneWindows(g);
            addColourBar(g);
            addContours(g, this.DisplaySettings.Contours.ContourLevels);

            g.Dispose();
        }

        /// <summary>
        /// draw the outline of the zone.
        /// </summary>
        /// <param name="g"></param>
        private List<PointF> drawZoneWalls(Graphics g, List<TasLine> zone_walls)
        {
            // The pen width is scaleFactor times WallThickness, in pixels. With no walls, a unit
            // square from 0 to 1 is drawn instead. The method returns the pixel endpoints, two per
            // line, in wall order.
            Pen pen = new Pen(dispSettings.WallColor, scaleFactor * dispSettings.WallThickness);
            List<TasLine> templines = null;
            List<PointF> points = new List<PointF>();
            if (zone_walls == null)
            {
                templines = new List<TasLine>();
                templines.Add(new TasLine(0, 0, 1, 0));
                templines.Add(new TasLine(1, 0, 1, 1));
                templines.Add(new TasLine(1, 1, 0, 1));
                templines.Add(new TasLine(0, 1, 0, 0));
            }
            else
            {
                templines = zone_walls;
            }
            foreach (TasLine line in templines)
            {
                // Each endpoint is converted to pixels separately, so lines that don't join in
                // world space don't join on screen either.
                PointF p0 = Point2D(new PointF(line.X0, line.Y0));
                PointF p1 = Point2D(new PointF(line.X1, line.Y1));
                g.DrawLine(pen, p0, p1);
                points.Add(p0);
                points.Add(p1);
            }
            pen.Dispose();
            return points;
        }


        /// <summary>
        /// draw the outline of the set of windows in the zone.
        /// </summary>
        /// <param name="g"></param>
        private void drawZoneWindows(Graphics g)
        {
            // When there is no window list, the method returns before drawing the labels, so
            // labels only appear when Zone_Windows is set.
            if (Zone_data.Zone_Windows == null)
            {
                return;
            }
            Pen pen = new Pen(this.DisplaySettings.WindowColour, scaleFactor * this.DisplaySettings.WindowThicness);
            foreach (ZoneWindow win in Zone_data.Zone_Windows)
            {
                PointF midpoint = Point2D(new PointF((win.Location.X0 + win.Location.X1) / 2, (win.Location.Y0 + win.Location.Y1) / 2));
                DrawDoubleLine(g, pen, win.Location.X0, win.Location.Y0, win.Location.X1, win.Location.Y1, 0.1f);
            }

            // Labels is enumerated without a null check. Each label's text starts at its world
            // point converted to pixels, in red monospace 10-point type.
            foreach (PointLabel label in Zone_data.Labels)
            {
                g.DrawString(label.Label, new Font(System.Drawing.FontFamily.GenericMonospace, 10, FontStyle.Regular),
                             Brushes.Red, Point2D(new PointF((float)label.X, (float)label.Y)));
            }
            pen.Dispose();
        }



        /// <summary>
        /// Selects the result set and clears the cached range so the next paint recomputes it. It
        /// does not repaint by itself, so the caller must invalidate the control.
        /// </summary>
        public void DisplayResults(ZoneResultDisplays displayOption)
        {
            currentDisplay = displayOption;
            currentDisplayValid = false;
        }

        /// <summary>
        /// Show the result mapping.
        /// Primary result is shown.
        /// </summary>
        /// <param name="g"></param>
        private void drawLightResults(Graphics g, ZoneResultDisplays resultsoption)
        {

            // HighSpeed smoothing is used for the many cell rectangles. The previous mode is
            // restored at the end.
            var old_smoothing_mode = g.SmoothingMode;
            g.SmoothingMode = SmoothingMode.HighSpeed;

            LightResult[,] data;
            // The grid may contain null cells. Those cells are skipped both in the range scan and
            // in the drawing.
            data = Zone_data.GetLightResult(resultsoption);

            if (data == null)
                return;

            int ilen = data.GetLength(0);

            float x_samp, y_samp;
            // In Dynamic mode the range is found once and then kept until DisplayResults is called
            // again. Later paints reuse cmapMin and cmapMax even if the data changes. Static mode
            // copies the settings on every paint while the flag stays false.
            if(!currentDisplayValid)
            {
                // Only non-null cells count toward the range. If every cell is null, min stays at
                // float.MaxValue and max at float.MinValue, but nothing is drawn either.
                if(DisplaySettings.ColourBar.Mode==RangeMode.Dynamic)
                {
                    currentDisplayValid = true;
                    cmapMax = float.MinValue;
                    cmapMin = float.MaxValue;
                    foreach (var i in data)
                    {
                        if (i == null) continue;

                        if (i.V > cmapMax) cmapMax = i.V;
                        if (i.V < cmapMin) cmapMin = i.V;
                    }
                }
                else if(DisplaySettings.ColourBar.Mode==RangeMode.Static)
                {
                    // Static mode never sets currentDisplayValid, so the settings are re-read on
                    // every paint and changes to MinVal or MaxVal take effect at once.
                    cmapMax = DisplaySettings.ColourBar.MaxVal;
                    cmapMin = DisplaySettings.ColourBar.MinVal;
                }
            }


            // The extension method reports the grid spacing along each axis in world units. That
            // spacing sizes the rectangle drawn for each cell.
            extensions.DetermineGridSize(data, out x_samp, out y_samp);

            int[,] cmap = DisplaySettings.ColourBar.CurrentColourMap;
            // GetUpperBound gives the last row index, so scaled values run from 0 to rows-1 and
            // map directly to a colour row.
            int num_col_samps = cmap.GetUpperBound(0);
            for (int i = 0; i < data.GetLength(0); i++)
            {

                for (int j = 0; j < data.GetLength(1); j++)
                {
                    if(data[i,j]==null)
                    {
                        continue;
                    }
                    // Cells are drawn 1.25 times the grid spacing so neighbouring rectangles
                    // overlap and leave no gaps. Example: 0.5 world units of spacing, with 400 px
                    // covering 10 world units, gives 20 px, drawn as 25 px.
                    float downsample_factor = 1.25f;
                    float width_draw = (y_samp*pPanelWidth/(xMax - xMin)) * downsample_factor;
                    float height_draw = (x_samp*pPanelHeight/(yMax - yMin)) * downsample_factor;
                    
                    PointF p = Point2D(new PointF(data[i, j].X, data[i, j].Y));

                    // Maps the value linearly onto a colour row. Example: with min 0, max 500, V
                    // 250 and 255 as the last row, 0.5 x 255 = 127.5, and Math.Round's default
                    // to-even rounding gives row 128.
                    int col_im = (int)System.Math.Round(((double)(data[i, j].V - this.cmapMin) / (double)(cmapMax - cmapMin)) * num_col_samps, 0);
                    // Clamped because values outside the range are possible, either in Static mode
                    // or with data added after the range was cached.
                    if (col_im > num_col_samps) col_im = num_col_samps;
                    if (col_im < 0) col_im = 0;

                    // The colour map's four columns are passed to Color.FromArgb as alpha, red,
                    // green and blue, in that order.
                    SolidBrush brush = new SolidBrush(Color.FromArgb(cmap[col_im, 0], cmap[col_im, 1], cmap[col_im, 2], cmap[col_im,3]));

                    // The rectangle is centred on the cell's pixel position.
                    g.FillRectangle(brush, p.X - width_draw/2, p.Y - height_draw/2, width_draw, height_draw);
                    
                }
            }
            g.SmoothingMode = old_smoothing_mode;
        }

        private void cleanupLightResults(Graphics g, List<PointF> points)
        {
            // With fewer than two points there is no outline to use.
            if (points.Count < 2)
                return; 
            // Appends the panel's four pixel corners after the given points and fills the
            // resulting closed curve in turquoise.
            points.Add(new PointF(0, 0));
            points.Add(new PointF(pPanelWidth, 0));
            points.Add(new PointF(pPanelWidth, pPanelHeight));
            points.Add(new PointF(0, pPanelHeight));

            g.FillClosedCurve(Brushes.Turquoise, points.ToArray());

        }


        private void addFooter(Graphics g)
        {
            // Both the footer setting and zone data are checked, matching calculateFooterHeight,
            // so the height and the drawing stay in step.
            if (!dispSettings.ShowFooter)
            {
                return;
            }

            if (Zone_data == null)
            {
                return;

            }
            // Zone name plus area rounded to two decimals, for example an area of 12.3456 shows as
            // "12.35 m²". It is drawn at the bottom-left of the panel, one text height up from the
            // bottom.
            string footer_text = Zone_data.ZoneName + ", " + Math.Round(Zone_data.Area, 2).ToString() + " m²";
            float left = 0;
            float top = pPanelHeight - this.footerStringHeight;

            g.DrawString(footer_text, DisplaySettings.FooterFont, DisplaySettings.FooterColour,
                left, top);

            // The right-hand text is the enum name of the current result set.
            string rightText = currentDisplay.ToString();
            //  Right edge of the footer, shifted by the width of the write string (so that it ends at the right edge).
            float right = pPanelWidth - g.MeasureString(rightText, DisplaySettings.FooterFont).Width;
            g.DrawString(rightText, DisplaySettings.FooterFont, DisplaySettings.FooterColour, right, top);
        }

        /// <summary>
        /// Text height depends only on the font, so a short sample string is enough to measure it.
        /// This must run before zoomAll on each paint.
        /// </summary>
        private void calculateFooterHeight(Graphics g)
        {
            if (!dispSettings.ShowFooter)
            {
                return;
            }

            if (Zone_data == null)
            {
                return;

            }
            const string footer_text = "m²";
            footerStringHeight = g.MeasureString(footer_text, DisplaySettings.FooterFont).Height;

        }


        /// <summary>
        /// Add the colour bar to the drawing.
        /// </summary>
        /// <param name="g"></param>
        private void addColourBar(Graphics g)
        {
            // Draws a vertical stack of coloured blocks at the right edge of the panel, with value
            // labels beside them. The whole bar is one third of the panel height. Example: a 300
            // px panel with 10 blocks gives 10 px blocks.
            if (!DisplaySettings.ColourBar.IsVisible)
            {
                return;
            }


            // Without a colour map there is nothing to draw, and the range labels are skipped as
            // well.
            if (DisplaySettings.ColourBar.CurrentColourMap == null)
                return;

            float cbar_top = pPanelHeight / 3;
            float cbar_width = pPanelWidth * DisplaySettings.ColourBar.WidthFraction;

            int n_units = DisplaySettings.ColourBar.ColourbarSquareCount;

            float cbar_unit_len = (float)cbar_top / (float)n_units;

            float maxWidth = float.MinValue;
            float maxHeight = float.MinValue;
            // Measures candidate label strings to find the widest and tallest label. When
            // LongestExpectedString is set, its width replaces the measured width so the layout
            // stays stable as values change.
            for (int i = 0; i <= n_units; i++)
            {
                var data_frac = i / (float)n_units;
                var n_colours = DisplaySettings.ColourBar.CurrentColourMap.GetLength(0);
                var clower = DataConversions.RoundToSignificantDigits(cmapMin + (double)i / (n_units - 1) * (cmapMax - cmapMin), 2);
                var measureSum = g.MeasureString(clower.ToString(), DisplaySettings.ColourBar.Font);
                if (measureSum.Width > maxWidth)
                    maxWidth = measureSum.Width;
                if (measureSum.Height > maxHeight)
                    maxHeight = measureSum.Height;

            }
            if(DisplaySettings.ColourBar.LongestExpectedString!=null)
            {
                maxWidth = g.MeasureString(DisplaySettings.ColourBar.LongestExpectedString, DisplaySettings.ColourBar.Font).Width;
            }

            // An offset used to place the blocks. Example: panel height 300, 10 px blocks and 10
            // blocks gives 300 - 110 = 190. Block i then has its top at 300 - (190 + 10i), so
            // block 1 spans 100 to 110 and block 10 spans 10 to 20, with low values at the bottom.
            var colourbar_left = pPanelHeight - cbar_unit_len * (n_units + 1);

            //  RH Hand Side of the colourbar block.
            var left_colourblock=pPanelWidth - cbar_width;
            // Width of the coloured part is the bar width minus the widest label minus a 4 px gap,
            // and never less than 20 px. Example: a 400 px panel with WidthFraction 0.2 and a 40
            // px label gives 36 px.
            float cbar_x_width = Math.Max(20, cbar_width - maxWidth - 4);

            int[,] cmap = DisplaySettings.ColourBar.CurrentColourMap;
            for (int i = 1; i <= n_units; i++)
            {
                double num_colours = this.DisplaySettings.ColourBar.CurrentColourMap.GetLength(0) - 1; //  It is an 0 index array, so need to subtract 1 from the array size.
                // Spreads the blocks evenly over the colour map, so block 1 uses row 0 and the
                // last block uses the last row. Example: with 256 rows and 10 blocks, block 5 uses
                // round(255 x 4 / 9) = 113.
                int col_index = (int)Math.Round(num_colours * (i - 1) / (double)(n_units-1), 0);
                System.Console.WriteLine(String.Format("COLOUR INDEX: {0} fraction: {1}", col_index, num_colours * (i - 1) / (float)(n_units - 1)));


                SolidBrush colour = new SolidBrush(Color.FromArgb(cmap[col_index, 0], cmap[col_index, 1], cmap[col_index,2],cmap[col_index,3]));

                g.FillRectangle(colour, left_colourblock, pPanelHeight - (colourbar_left + (i * cbar_unit_len)), cbar_x_width, cbar_unit_len);
                colour.Dispose();

                // Labels are drawn on every block only when a block is taller than the tallest
                // label. Otherwise only the first and last blocks are labelled, so the text
                // doesn't overlap.
                if(cbar_unit_len>maxHeight || i==1 || i == n_units)
                {
                    // Uses the same linear step as the colour index, so each label matches its
                    // block's colour. Example: min 0, max 500 and 11 blocks gives 250 at block 6,
                    // rounded to two significant digits.
                    var indicator_val = DataConversions.RoundToSignificantDigits((i - 1.0) * (cmapMax - cmapMin) / (n_units - 1) + cmapMin, 2);

                    
                    float indicator_top = pPanelHeight - (colourbar_left + (i * cbar_unit_len));

                    float indicatorTextHeight = g.MeasureString(indicator_val.ToString(), DisplaySettings.ColourBar.Font).Height;
                    // Centres the text vertically on its block and starts it just right of the
                    // coloured part.
                    float endY = indicator_top + (cbar_unit_len - indicatorTextHeight) / 2;

                    g.DrawString(indicator_val.ToString(), DisplaySettings.ColourBar.Font, DisplaySettings.ColourBar.TextColur,
                        left_colourblock + cbar_x_width, endY);
                }
            }
        }

        /// <summary>
        /// Scale the internal coords to the pixels drawn on the control.
        /// </summary>
        /// <param name="ptf"></param>
        /// <returns></returns>
        private PointF Point2D(PointF ptf)
        {
            // Linear map from the view box to the panel, with Y flipped because screen Y grows
            // downward. Example: a view from -0.1 to 1.1 on a 400 x 400 panel puts (0.5, 0.5) at
            // (200, 200) and y = 1.1 at pixel row 0. The X and Y scales are separate, so world
            // shapes only keep their proportions on a square panel.
            return new PointF()
            {
                X = (((ptf.X - xMin) * pPanelWidth) / (xMax - xMin)),
                Y = pPanelHeight - (((ptf.Y - yMin) * pPanelHeight) / (yMax - yMin)),
            };
        }

        /// <summary>
        /// Offsets both endpoints by half the thickness on each side, perpendicular to the segment,
        /// and draws the two offset segments. Example: (0,0) to (2,0) with thickness 0.1 has
        /// direction 0, so theta is -90 degrees, giving lines at y = -0.05 and y = +0.05. Atan2
        /// also handles vertical segments.
        /// </summary>
        private void DrawDoubleLine(Graphics g, Pen pen, float x0, float y0, float x1, float y1, float thickness)
        {
            double slope = (y1 - y0) / (x1 - x0);

            float half_thickness = thickness / 2;

            float theta = (float)Math.Atan2((y1 - y0), (x1 - x0)) - (float)Math.PI / 2;
            float xout1 = (float)(x1 + half_thickness * Math.Cos(theta));
            float yout1 = (float)(y1 + half_thickness * Math.Sin(theta));
            float xout0 = (float)(x0 + half_thickness * Math.Cos(theta));
            float yout0 = (float)(y0 + half_thickness * Math.Sin(theta));

            float xin1 = (float)(x1 - half_thickness * Math.Cos(theta));
            float yin1 = (float)(y1 - half_thickness * Math.Sin(theta));
            float xin0 = (float)(x0 - half_thickness * Math.Cos(theta));
            float yin0 = (float)(y0 - half_thickness * Math.Sin(theta));

            PointF p0out = Point2D(new PointF(xout0, yout0));
            PointF p1out = Point2D(new PointF(xout1, yout1));

            PointF p1in = Point2D(new PointF(xin0, yin0));
            PointF p0in = Point2D(new PointF(xin1, yin1));

            g.DrawLine(pen, p0out, p1out);
            g.DrawLine(pen, p1in, p0in);

        }


        private void addContours(Graphics g, List<ContourLevel> contourLevels)
        {
            // CurrentResult contours the displayed set in each level's own colour. The compare
            // mode overwrites every level's Colour, drawing Proposed in red and then Existing in
            // green, so the caller's levels stay green afterwards. Any other mode throws.
            switch(DisplaySettings.Contours.ContourMode)
            {
                case ContourPlotMode.CurrentResult:
                    addContoursForDataset(g, contourLevels, zone_data.GetLightResult(currentDisplay));
                    break;
                case ContourPlotMode.ExistingProposedCompare:
                    foreach(var level in contourLevels)
                    {
                        level.Colour = Color.Red;
                    }
                    this.addContoursForDataset(g, contourLevels, zone_data.GetLightResult(ZoneResultDisplays.Proposed));
                    foreach (var level in contourLevels)
                    {
                        level.Colour = Color.Green;
                    }
                    this.addContoursForDataset(g, contourLevels, zone_data.GetLightResult(ZoneResultDisplays.Existing));
                    break;
                default:
                    throw new NotSupportedException();
            }
        }

        /// <summary>
        /// Builds a polygon from each wall's start point and marks every grid point with a 2 px
        /// circle, green inside and red outside. Every cell is dereferenced, so the grid must have
        /// no null entries.
        /// </summary>
        public void testInsideOutside(Graphics g, List<TasLine> walls, LightResult[,] data)
        {

            List<PointF> ptslist = new List<PointF>();
            foreach (var i in walls)
            {
                ptslist.Add(new PointF(i.X0, i.Y0));
            }
            var polygon = ptslist.ToArray();

            Pen redpen = new Pen(Color.Red);
            Pen greenpen = new Pen(Color.Green);
            
            for (int i = 0; i < data.GetLength(0); i++)
            {
                for (int j = 0; j < data.GetLength(1); j++)
                {
                    Pen pen;
                    if (ZonePlan.IsPointInPolygon4(polygon, new PointF(data[i, j].X, data[i, j].Y)))
                    {
                        pen = greenpen;
                    }
                    else
                    {
                        pen = redpen;
                    }

                    var point = Point2D(new PointF(data[i, j].X, data[i, j].Y));
                    g.DrawEllipse(pen, point.X, point.Y, 2, 2);
                }
            }

        }

        // from : https://stackoverflow.com/questions/217578/how-can-i-determine-whether-a-2d-point-is-within-a-polygon
        public static bool IsPointInPolygon4(PointF[] polygon, PointF testPoint)
        {
            // Even-odd ray test. For each edge, from the previous vertex j to vertex i (wrapping
            // from last to first), if the edge straddles the point's Y, the crossing X is computed
            // and the result toggles when that X lies left of the point. The half-open Y test
            // skips horizontal edges, so the division never sees a zero height, and it counts a
            // shared vertex once. An empty polygon returns false.
            bool result = false;
            int j = polygon.Count() - 1;
            // Example: for the square (0,0),(1,0),(1,1),(0,1) and the point (0.5,0.5), only the
            // left edge crosses left of the point, at x = 0. One crossing means inside.
            for (int i = 0; i < polygon.Count(); i++)
            {
                if (polygon[i].Y < testPoint.Y && polygon[j].Y >= testPoint.Y || polygon[j].Y < testPoint.Y && polygon[i].Y >= testPoint.Y)
                {
                    if (polygon[i].X + (testPoint.Y - polygon[i].Y) / (polygon[j].Y - polygon[i].Y) * (polygon[j].X - polygon[i].X) < testPoint.X)
                    {
                        result = !result;
                    }
                }
                j = i;
            }
            return result;
        }

        private void addContoursForDataset(Graphics g, List<ContourLevel> clevels, LightResult[,] data)
        {
            // Draws isolines with a marching-squares pass. The grid is first padded with zeros and
            // refined, then points outside the walls are zeroed, so contours close along the walls
            // instead of running past them.
            if (data == null)
                return;

            if (clevels == null)
                return;

            //  Set up the contours.
            bool ZAverage = true;
            var contourPen = new Pen(Color.Blue, DisplaySettings.Contours.ContourThickness);

            //  Pad the contour with zeros and interpolate inside to remove the contour plots being disjoint 
            //  or jammed against the wall i.e. so that they still don't overlap walls (extrapolated out of bounds zero will side correctly against the wall). 
            data = data.PadGridZeros(5, 5);

            //  Interpolate 2 points inside the lines to get more smooth contours in the zone.
            data = data.Rescale(2);

            // The polygon uses only each wall's start point, so the walls must be listed in order
            // around the zone.
            List<PointF> ptslist = new List<PointF>();
            foreach (var i in zone_data.Zone_Walls)
            {
                ptslist.Add(new PointF(i.X0, i.Y0));
            }
            var polygon = ptslist.ToArray();

            for (int i = 0; i < data.GetLength(0); i++)
            {
                for (int j = 0; j < data.GetLength(1); j++)
                {
                    // Padded and interpolated points outside the wall polygon are forced to 0 so
                    // they fall below any positive level.
                    if (!ZonePlan.IsPointInPolygon4(polygon, new PointF(data[i, j].X, data[i, j].Y)))
                    {
                        data[i, j].V = 0;
                    }
                }
            }

            //  Loop over each level and Iso the data for that level.
            foreach (var clevel in clevels)
            {

                // Any exception abandons the current level without output, and the loop moves on
                // to the next level.
                try
                {
                    // This writes back into the caller's ContourLevel, so later paints see 0.0001
                    // instead of 0.
                    if (clevel.Value == 0)
                    {
                        clevel.Value = 0.0001f;
                    }

                    Pen pen = new Pen(clevel.Colour, DisplaySettings.Contours.ContourThickness);

                    //  Lifted from the contour plot 
                    LightResult[,] cnt_pts = data;

                    // A point is marked true only when it is strictly above the level.
                    bool[,] cnt_logical = new bool[data.GetLength(0), data.GetLength(1)];
                    for (int ctx = 0; ctx < cnt_logical.GetLength(0); ctx++)
                    {
                        for (int cty = 0; cty < cnt_logical.GetLength(1); cty++)
                        {
                            if (cnt_pts[ctx, cty].V > clevel.Value)
                            {
                                cnt_logical[ctx, cty] = true;
                            }
                            else
                            {
                                cnt_logical[ctx, cty] = false;
                            }
                        }
                    }

                    //  Calculate the encodings for each point, this will ID equiv inside/outside conditions.
                    int[,] encodings = new int[cnt_logical.GetLength(0) - 1, cnt_logical.GetLength(1) - 1];
                    // Builds one 4-bit code per cell. Bit 3 is (ctx,cty), bit 2 is (ctx,cty+1),
                    // bit 1 is (ctx+1,cty+1) and bit 0 is (ctx+1,cty). Example: only (ctx+1,cty)
                    // above the level gives 1, and all four above gives 15. A code and its
                    // complement, such as 1 and 14, share the same boundary, so they share a case.
                    for (int ctx = 0; ctx < cnt_logical.GetLength(0) - 1; ctx++)
                    {
                        for (int cty = 0; cty < cnt_logical.GetLength(1) - 1; cty++)
                        {
                            encodings[ctx, cty] = (((((cnt_logical[ctx, cty] == true ? 1 : 0) << 1)//LU
                                | (cnt_logical[ctx, cty + 1] == true ? 1 : 0)) << 1)//LL
                                | (cnt_logical[ctx + 1, cty + 1] == true ? 1 : 0)) << 1 //RR
                                | (cnt_logical[ctx + 1, cty] == true ? 1 : 0); //RU
                        }
                    }

                    for (int ctx = 0; ctx < encodings.GetLength(0); ctx++)
                    {
                        for (int cty = 0; cty < encodings.GetLength(1); cty++)
                        {
                            //  Four points, defining a grid.
                            LightResult lu = data[ctx, cty];
                            LightResult ll = data[ctx, cty + 1];
                            LightResult rl = data[ctx + 1, cty];
                            LightResult rr = data[ctx + 1, cty + 1];

                            switch (encodings[ctx, cty])
                            {
                                //  Nothing or everything to draw
                                case 0:
                                // All four corners lie on the same side of the level, so no line
                                // crosses this cell.
                                case 15:
                                    continue;
                                //  Single lines
                                case 1:
                                case 14:
                                    if (!ZAverage)
                                    {
                                        PointF p0 = Point2D(new PointF(lu.X, (lu.Y + rl.Y) / 2));
                                        PointF p1 = Point2D(new PointF((rl.X + rr.X) / 2, rr.Y));
                                        g.DrawLine(pen, p0, p1);
                                        break;
                                    }
                                    else
                                    {
                                        //  Draw interpolation to level based on z value.
                                        float px = rl.X;
                                        float py = lu.Y + (lu.Y - rl.Y) * ((clevel.Value - data[ctx, cty].V) / (data[ctx, cty].V - data[ctx+1, cty].V));
                                        // Places the endpoint along the rl to rr edge by the
                                        // fraction (level - V_rl) / (V_rr - V_rl). Example: V_rl
                                        // 100, V_rr 300 and level 200 put it halfway along the
                                        // edge.
                                        float sx = rl.X + (rr.X-rl.X) * ((clevel.Value - data[ctx+1, cty].V) / (data[ctx +1, cty+1].V - data[ctx+1, cty].V));
                                        float sy = rl.Y;

                                        g.DrawLine(pen, Point2D(new PointF(px, py)), Point2D(new PointF(sx, sy)));

                                        break;
                                    }
                                case 2:
                                case 13:
                                    if (!ZAverage)
                                    {
                                        PointF p0 = Point2D(new PointF((rl.X + rr.X) / 2, rl.Y));
                                        PointF p1 = Point2D(new PointF(rr.X, (rr.Y + ll.Y) / 2));
                                        g.DrawLine(pen, p0, p1);
                                        break;
                                    }
                                    else
                                    {
                                        float px = rl.X + (rr.X - rl.X) * ((clevel.Value - data[ctx +1, cty].V) / (data[ctx +1, cty+1].V - data[ctx+1, cty].V));
                                        float py = rl.Y;
                                        float qx = ll.X;
                                        float qy = ll.Y + (ll.Y - rr.Y) * ((clevel.Value - data[ctx, cty+1].V) / (data[ctx, cty+1].V - data[ctx + 1, cty+1].V));

                                        g.DrawLine(pen, Point2D(new PointF(px,py)), Point2D(new PointF(qx,qy)));

                                        break;
                                    }
                                case 3:
                                case 12:
                                    if (!ZAverage)
                                    {
                                        PointF p0 = Point2D(new PointF(rl.X, (rl.Y + lu.Y) / 2));
                                        PointF p1 = Point2D(new PointF(rr.X, (rr.Y + ll.Y) / 2));
                                        g.DrawLine(pen, p0, p1);
                                        break;
                                    }
                                    else
                                    {
                                        //  Draw interpolation to level based on z value.
                                        float px = rl.X;
                                        float py = lu.Y + (lu.Y - rl.Y) * ((clevel.Value - data[ctx, cty].V) / (data[ctx, cty].V - data[ctx + 1, cty].V));
                                        float qx = rr.X;
                                        float qy = ll.Y + (ll.Y - rr.Y) * ((clevel.Value - data[ctx, cty+1].V) / (data[ctx, cty+1].V - data[ctx + 1, cty+1].V));
                                        g.DrawLine(pen, Point2D(new PointF(px, py)), Point2D(new PointF(qx, qy)));
                                        break;
                                    }
                                case 4:
                                case 11:
                                    if (!ZAverage)
                                    {
                                        PointF p0 = Point2D(new PointF((lu.X + ll.X) / 2, lu.Y));
                                        PointF p1 = Point2D(new PointF(rr.X, (rr.Y + ll.Y) / 2));
                                        g.DrawLine(pen, p0, p1);
                                        break;
                                    }
                                    else
                                    {
                                        float px = lu.X + (ll.X - lu.X) * ((clevel.Value - data[ctx, cty].V) / (data[ctx, cty + 1].V - data[ctx, cty].V));
                                        float py = lu.Y;
                                        float qx = rr.X;
                                        float qy = ll.Y + (ll.Y - rr.Y) * ((clevel.Value - data[ctx, cty + 1].V) / (data[ctx, cty + 1].V - data[ctx + 1, cty + 1].V));
                                        g.DrawLine(pen, Point2D(new PointF(px, py)), Point2D(new PointF(qx, qy)));
                                        break;
                                    }
                                //  Opposite sides of square
                                case 5:
                                    // Saddle cells 5 and 10 draw two separate segments. The
                                    // pairing is fixed by the case and does not depend on a centre
                                    // value.
                                    if (!ZAverage)
                                    {
                                        PointF p0 = Point2D(new PointF(rr.X, (rl.Y + lu.Y) / 2));
                                        PointF p1 = Point2D(new PointF((rl.X + rr.X) / 2, ll.Y));
                                        g.DrawLine(pen, p0, p1);

                                        p0 = Point2D(new PointF((rl.X + rr.X) / 2, rl.Y));
                                        p1 = Point2D(new PointF(rr.X, (rr.Y + ll.Y) / 2));
                                        g.DrawLine(pen, p0, p1);
                                        break;
                                    }
                                    else
                                    {
                                        float px = rl.X;
                                        float py = lu.Y + (lu.Y - rl.Y) * ((clevel.Value - data[ctx, cty].V) / (data[ctx, cty].V - data[ctx + 1, cty].V));
                                        float qx = lu.X + (ll.X - lu.X) * ((clevel.Value - data[ctx, cty].V) / (data[ctx, cty + 1].V - data[ctx, cty].V));
                                        float qy = lu.Y;

                                        g.DrawLine(pen, Point2D(new PointF(px,py)), Point2D(new PointF(qx,qy)));

                                        px = rl.X + (rr.X - rl.X) * ((clevel.Value - data[ctx + 1, cty].V) / (data[ctx + 1, cty + 1].V - data[ctx + 1, cty].V));
                                        py = rl.Y;
                                        qx = ll.X;
                                        qy = ll.Y + (ll.Y - rr.Y) * ((clevel.Value - data[ctx, cty + 1].V) / (data[ctx, cty + 1].V - data[ctx + 1, cty + 1].V));

                                        g.DrawLine(pen, Point2D(new PointF(px,py)), Point2D(new PointF(qx,qy)));
                                        break;
                                    }
                                case 6:
                                case 9:
                                    if (!ZAverage)
                                    {
                                        PointF p0 = Point2D(new PointF((rl.X + rr.X) / 2, rl.Y));
                                        PointF p1 = Point2D(new PointF((rl.X + rr.X) / 2, lu.Y));
                                        g.DrawLine(pen, p0, p1);
                                        break;
                                    }
                                    else
                                    {
                                        float px = lu.X + (ll.X - lu.X) * ((clevel.Value - data[ctx, cty].V) / (data[ctx, cty+1].V - data[ctx, cty].V));
                                        float py = lu.Y;
                                        float qx = rl.X + (rr.X - rl.X) * ((clevel.Value - data[ctx+1, cty].V) / (data[ctx+1, cty+1].V - data[ctx+1, cty].V));
                                        float qy = rl.Y;

                                        g.DrawLine(pen, Point2D(new PointF(px, py)), Point2D(new PointF(qx,qy)));
                                        break;
                                    }
                                case 7:
                                case 8:
                                    if (!ZAverage)
                                    {
                                        PointF p0 = Point2D(new PointF(rl.X, (rl.Y + lu.Y) / 2));
                                        PointF p1 = Point2D(new PointF((rl.X + rr.X)/2, lu.Y));
                                        g.DrawLine(pen, p0, p1);
                                        break;
                                    }
                                    else
                                    {
                                        float px = rl.X;
                                        float py = lu.Y + (lu.Y - rl.Y) * ((clevel.Value - data[ctx, cty].V) / (data[ctx, cty].V - data[ctx + 1, cty].V));
                                        float qx = lu.X + (ll.X - lu.X) * ((clevel.Value - data[ctx, cty].V) / (data[ctx, cty + 1].V - data[ctx, cty].V));
                                        float qy = lu.Y;

                                        g.DrawLine(pen, Point2D(new PointF(px,py)), Point2D(new PointF(qx,qy)));
                                        break;
                                    }
                                case 10:
                                    if (!ZAverage)
                                    {
                                        PointF p0 = Point2D(new PointF(lu.X, (lu.Y + rl.Y) / 2));
                                        PointF p1 = Point2D(new PointF((rl.X + rr.X) / 2, rr.Y));
                                        g.DrawLine(pen, p0, p1);

                                        p0 = Point2D(new PointF((lu.X + ll.X) / 2, lu.Y));
                                        p1 = Point2D(new PointF(rr.X, (rr.Y + ll.Y) / 2));
                                        g.DrawLine(pen, p0, p1);
                                        break;
                                    }
                                    else
                                    {
                                        float py = lu.Y;
                                        float px = lu.X + (ll.X - lu.X) * ((clevel.Value - data[ctx, cty].V) / (data[ctx, cty + 1].V - data[ctx, cty].V));
                                        float qx = rr.X;
                                        float qy = ll.Y + (ll.Y - rr.Y) * ((clevel.Value - data[ctx, cty + 1].V) / (data[ctx, cty + 1].V - data[ctx + 1, cty + 1].V));

                                        g.DrawLine(pen, Point2D(new PointF(px, py)), Point2D(new PointF(qx, qy)));

                                        py = lu.Y + (lu.Y - rl.Y) * ((clevel.Value - data[ctx, cty].V) / (data[ctx, cty].V - data[ctx + 1, cty].V));
                                        px = rl.X;
                                        qx = rl.X + (rr.X - rl.X) * ((clevel.Value - data[ctx + 1, cty].V) / (data[ctx + 1, cty + 1].V - data[ctx + 1, cty].V));
                                        qy = rl.Y;

                                        g.DrawLine(pen, Point2D(new PointF(px, py)), Point2D(new PointF(qx, qy)));
                                        break;
                                    }
                                default:
                                    // The sixteen 4-bit codes are all handled above, so this
                                    // branch is not reached.
                                    continue;
                            }
                        }
                    }

                    pen.Dispose();


                }
                catch (Exception)
                {
                }
            }
        }

        /// <summary>
        /// Fill the polygon described by the points.
        /// </summary>
        /// <param name="g"></param>
        /// <param name="points"></param>
        private void fill_points(Graphics g, List<PointF> points)
        {
            // Fewer than three points enclose no area, so nothing is filled. Otherwise the polygon
            // is filled with a blue-on-yellow cross hatch.
            if(points.Count<3)
            {
                return;
            }
            PointF[] p = points.ToArray();
            var hatchbrush = new HatchBrush(HatchStyle.Cross, Color.Blue, Color.Yellow);

            g.FillPolygon(hatchbrush, p);
        }

        //ZoomAll() calculates half the width and half the Height of the current zone,
        //then View_Width and View_Height equal twice these values - so that View_Width = xmax - xmin
        //final viewing setting should be set to the largest of this View_Width and View_Height.
        public void zoomAll()
        {
            // Without walls the current view box is left unchanged. The locals declared next
            // shadow the xMin to yMax properties inside this method.
            if (Zone_data.Zone_Walls == null)
                return;
            float edge_offset = 0.4f;
            float xMax = float.MinValue, xMin = float.MaxValue, yMax = float.MinValue, yMin = float.MaxValue;

            foreach (TasLine x in Zone_data.Zone_Walls)
            {
                if (x.X0 > xMax)
                    xMax = x.X0;
                if (x.X1 > xMax)
                    xMax = x.X1;
                if (x.X0 < xMin)
                    xMin = x.X0;
                if (x.X1 < xMin)
                    xMin = x.X1;
                if (x.Y0 < yMin)
                    yMin = x.Y0;
                if (x.Y1 < yMin)
                    yMin = x.Y1;
                if (x.Y0 > yMax)
                    yMax = x.Y0;
                if (x.Y1 > yMax)
                    yMax = x.Y1;
            }

            // Pads 0.4 world units on each side. Example: walls spanning 0 to 10 by 0 to 5 become
            // -0.4 to 10.4 by -0.4 to 5.4.
            xMax = xMax + edge_offset;
            xMin = xMin - edge_offset;
            yMax = yMax + edge_offset;
            yMin = yMin - edge_offset;

            if (this.DisplaySettings.ColourBar.IsVisible)
            {
                // Widens the box so the zone fills (1 - WidthFraction) of the width and the colour
                // bar gets the rest. Example: with fraction 0.2, xMax = -0.4 + 10.8 / 0.8 = 13.1.
                xMax = xMin + (xMax - xMin) / (1 - this.DisplaySettings.ColourBar.WidthFraction);
            }
            //  Add the space for the footer string height.
            if (this.DisplaySettings.ShowFooter && footerStringHeight > 0)
            {

                // Converts the footer's pixel height into world units using the panel height from
                // the last paint. Example: a 20 px footer, 5.8 world units of height and 400
                // available pixels adds 0.29 below the zone.
                float artificial_height_factor = footerStringHeight * (yMax - yMin) / (pPanelHeight - this.DisplaySettings.Edgeoffset);
                yMin -= artificial_height_factor;
            }



            viewCentreX = (xMax + xMin) / 2;
            viewCentreY = (yMax + yMin) / 2;
            view_width = xMax - xMin;
            view_height = yMax - yMin;

            // Squares the box around the same centre, keeping the larger side. In the example, the
            // width of 13.5 becomes the height too.
            if (view_width > view_height)
            {
                view_height = view_width;
            }

            if (view_height > view_width)
            {
                view_width = view_height;
            }

        }

        public void setZoom(float xMin, float yMin, float xMax, float yMax)
        {
            // Sets the view box directly, without squaring it. doPaint calls zoomAll on every
            // paint, which replaces this box whenever Zone_Walls is set.
            viewCentreX = (xMax + xMin) / 2;
            viewCentreY = (yMax + yMin) / 2;
            view_width = xMax - xMin;
            view_height = yMax - yMin;
        }


        public DisplaySettings DisplaySettings
        {
            get
            {
                return dispSettings;
            }
        }

        /// <summary>
        /// The view bounds are derived from the centre and size fields. Example: centre 0.5 and
        /// width 1.2 give -0.1 to 1.1.
        /// </summary>
        private float xMax
        {
            get { return viewCentreX + view_width / 2; }
        }

        private float xMin
        {
            get { return viewCentreX - view_width / 2; }
        }

        private float yMax
        {
            get { return viewCentreY + view_height / 2; }
        }

        private float yMin
        {
            get { return viewCentreY - view_height / 2; }
        }

        public ZoneData Zone_data
        {
            get
            {
                // Lazy creation goes through the setter, so the default data also gets the change
                // handler.
                if (zone_data == null)
                {
                    Zone_data = new ZoneData();
                }
                return zone_data;
            }
            set
            {
                zone_data = value;
                // Each assignment adds the handler again, so assigning the same object twice
                // subscribes it twice. A null value throws here.
                value.DataChanged += new ZoneData.DataChangedEventHandler(ZoneDataChangedEventHandler);
            }
        }

        /// <summary>
        /// Refits the view and updates the title, but does not repaint. zoomAll here uses the
        /// footer height and panel size from the last paint.
        /// </summary>
        public void ZoneDataChangedEventHandler()
        {
            zoomAll();
            lblTitle.Text = Zone_data.ZoneName;
        }

        public double AspectRatio
        {
            get
            {
                // Height over width of the view box. After zoomAll squares the box, this is 1.
                return (yMax - yMin) / (xMax - xMin);
            }
        }

        public ZoneResultDisplays CurrentDisplayedResults
        {
            get
            {
                return currentDisplay;
            }
        }

        /// <summary>
        /// Captures the panel as it currently appears, at its own pixel size, and saves it as a
        /// PNG.
        /// </summary>
        public void SaveCurrentDisplayToImage(string filepath)
        {
            int width = drawingPanel.Width;
            int height = drawingPanel.Height;
            Bitmap b = new Bitmap(width, height);


            drawingPanel.DrawToBitmap(b, new Rectangle(0, 0, width, height));

            b.Save(filepath, ImageFormat.Png);
        }

        /// <summary>
        /// Renders off-screen at the requested size and 96 dpi, then draws the result onto a
        /// white-cleared bitmap so any unpainted area becomes white before saving as JPEG. doPaint
        /// also moves and resizes the on-screen panel and the pixel fields to match this size until
        /// the next screen paint.
        /// </summary>
        public void DrawToImageFile(string filepath, int width, int height)
        {
            try
            {
                Bitmap b = new Bitmap(width, height);
                b.SetResolution(96, 96);
                var graphics = Graphics.FromImage(b);


                doPaint(graphics, width, height);

                using (Bitmap bmp = new Bitmap(b.Width, b.Height))
                {
                    bmp.SetResolution(b.HorizontalResolution, b.VerticalResolution);
                    using (var graph = Graphics.FromImage(bmp))
                    {
                        graph.Clear(Color.White);
                        graph.DrawImageUnscaled(b, 0, 0);
                    }
                    bmp.Save(filepath, ImageFormat.Jpeg);

                }
            }
            catch (Exception e)
            {
                // Any failure is rethrown with the original exception's text included in the
                // message.
                throw new Exception("Couldnt draw image to file because:\r\n" + e.ToString());
            }
        }



        public Bitmap DrawToImageFile(int width, int height)
        {
            try
            {
                // Same rendering as the file overload, but returns the white-backed bitmap, which
                // the caller then owns. Resolution is copied only when it is positive.
                Bitmap b = new Bitmap(width, height);
                var graphics = Graphics.FromImage(b);


                doPaint(graphics, width, height);

                Bitmap bmp = new Bitmap(b.Width, b.Height);
                if (b.HorizontalResolution > 0) bmp.SetResolution(b.HorizontalResolution, b.VerticalResolution);
                using (var graph = Graphics.FromImage(bmp))
                {
                    graph.Clear(Color.White);
                    graph.DrawImageUnscaled(b, 0, 0);
                }
                return bmp;
            }
            catch (Exception e)
            {
                throw new Exception("Couldnt draw image to file because:\r\n" + e.ToString());
            }
        }

        private float WorldLengthToPixels(float worldLength)
        {
            // Uses the smaller of the two axis scales. Example: a 400 x 300 panel over a 12 x 12
            // view gives 33.3 and 25, so one world unit becomes 25 px.
            var xfactor = pPanelWidth / (xMax - xMin);
            var yfactor = pPanelHeight / (yMax - yMin);
            return worldLength * Math.Min(xfactor, yfactor);
        }
        

    }
}
