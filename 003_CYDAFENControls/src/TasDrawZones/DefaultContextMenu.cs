/*
 * Builds and serves one right-click menu shared by every zone plan, letting the user pick the
 * result set shown, the colour map and whether the legend and footer appear. The strip and all its
 * items are static and created once, on the first getContextMenu call; later calls only swap the
 * target plan and resync check marks, so handlers act on the plan passed most recently. Each
 * selectable item carries its enum name in Name, which the click handlers parse back into
 * ZoneResultDisplays or ColourMaps before updating the plan and calling its Refresh.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;


namespace CYDAFEN.Controls.TasDrawZones
{
    internal class DefaultContextMenu
    {
        /// <summary>
        /// Null until the first getContextMenu call; its null state is what gates the one-time
        /// build below.
        /// </summary>
        static ContextMenuStrip defaultstrip = null;
        /// <summary>
        /// Overwritten by every getContextMenu call; every handler and refresh reads it, so it must
        /// be set before any of them runs.
        /// </summary>
        static ZonePlan zonePlan = null;

        static ToolStripMenuItem tsmi_SaveAs = new ToolStripMenuItem("Save As..");
        static ToolStripMenuItem tsmi_Results = new ToolStripMenuItem("Results");
        static ToolStripMenuItem tsmi_Results_None = new ToolStripMenuItem("None");
        static ToolStripMenuItem tsmi_Results_CBDM = new ToolStripMenuItem("CBDM");
        static ToolStripMenuItem tsmi_Results_CBDM_UDIs = new ToolStripMenuItem("UDIs");
        static ToolStripMenuItem tsmi_Results_CBDM_UDIa = new ToolStripMenuItem("UDIa");
        static ToolStripMenuItem tsmi_Results_CBDM_UDIt = new ToolStripMenuItem("UDIt");
        static ToolStripMenuItem tsmi_Results_CBDM_UDIe = new ToolStripMenuItem("UDIe");
        static ToolStripMenuItem tsmi_Results_CBDM_DFa = new ToolStripMenuItem("DFa");
        static ToolStripMenuItem tsmi_Results_DaylightFactors = new ToolStripMenuItem("Daylight Factors");
        static ToolStripMenuItem tsmi_Results_Lux = new ToolStripMenuItem("Lux");
        static ToolStripMenuItem tsmi_ColourMap = new ToolStripMenuItem("Colour Map");
        static ToolStripMenuItem tsmi_ShowLegend = new ToolStripMenuItem("Show Legend");
        static ToolStripMenuItem tsmi_ShowFooter = new ToolStripMenuItem("Show Footer");
        static ToolStripMenuItem tsmi_ShowTitle = new ToolStripMenuItem("Show Title");

        /// <summary>
        /// Keyed by ColourMaps name so RefreshColourmapChecked can compare against the active map's
        /// ToString.
        /// </summary>
        static Dictionary<string, ToolStripMenuItem> colourMapMenuItems = new Dictionary<string, ToolStripMenuItem>();
        /// <summary>
        /// Keyed by ZoneResultDisplays name; holds only the leaf result items, not the CBDM parent.
        /// </summary>
        static Dictionary<string, ToolStripMenuItem> zoneDisplayResultMenuItems = new Dictionary<string, ToolStripMenuItem>();

        public static ContextMenuStrip getContextMenu(ZonePlan plan)
        {
            // Assigned before the build check so a menu already built for one plan is retargeted
            // to this one.
            zonePlan = plan;
            // Building only once matters: the dictionaries use Add, which would throw on a
            // duplicate key, and the handlers would otherwise be attached a second time.
            if (defaultstrip == null)
            {
                defaultstrip = new ContextMenuStrip();
                defaultstrip.Items.Add(tsmi_SaveAs);
                defaultstrip.Items.Add(new ToolStripSeparator());
                defaultstrip.Items.Add(tsmi_Results);
                defaultstrip.Items.Add(tsmi_ColourMap);
                defaultstrip.Items.Add(new ToolStripSeparator());
                defaultstrip.Items.Add(tsmi_ShowLegend);
                defaultstrip.Items.Add(tsmi_ShowFooter);
                defaultstrip.Items.Add(tsmi_ShowTitle);

                tsmi_Results.DropDownItems.Add(tsmi_Results_None);
                // Each result item is registered, wired to the shared click handler and given its
                // enum name, which DisplayResult_Clicked parses; a Name not matching a
                // ZoneResultDisplays member would make Enum.Parse throw.
                zoneDisplayResultMenuItems.Add(ZoneResultDisplays.None.ToString(), tsmi_Results_None);
                tsmi_Results_None.Click += new EventHandler(DisplayResult_Clicked);
                tsmi_Results_None.Name = ZoneResultDisplays.None.ToString();
                tsmi_Results.DropDownItems.Add(tsmi_Results_CBDM);
                tsmi_Results.DropDownItems.Add(tsmi_Results_DaylightFactors);
                zoneDisplayResultMenuItems.Add(ZoneResultDisplays.DaylightFactor.ToString(), tsmi_Results_DaylightFactors);
                tsmi_Results_DaylightFactors.Click += new EventHandler(DisplayResult_Clicked);
                tsmi_Results_DaylightFactors.Name = ZoneResultDisplays.DaylightFactor.ToString();
                tsmi_Results.DropDownItems.Add(tsmi_Results_Lux);
                zoneDisplayResultMenuItems.Add(ZoneResultDisplays.Lux.ToString(), tsmi_Results_Lux);
                tsmi_Results_Lux.Click += new EventHandler(DisplayResult_Clicked);
                tsmi_Results_Lux.Name = ZoneResultDisplays.Lux.ToString();

                tsmi_Results_CBDM.DropDownItems.Add(tsmi_Results_CBDM_UDIs);
                zoneDisplayResultMenuItems.Add(ZoneResultDisplays.CBDM_UDIs.ToString(), tsmi_Results_CBDM_UDIs);
                tsmi_Results_CBDM_UDIs.Click += new EventHandler(DisplayResult_Clicked);
                tsmi_Results_CBDM_UDIs.Name = ZoneResultDisplays.CBDM_UDIs.ToString();
                tsmi_Results_CBDM.DropDownItems.Add(tsmi_Results_CBDM_UDIa);
                zoneDisplayResultMenuItems.Add(ZoneResultDisplays.CBDM_UDIa.ToString(), tsmi_Results_CBDM_UDIa);
                tsmi_Results_CBDM_UDIa.Click += new EventHandler(DisplayResult_Clicked);
                tsmi_Results_CBDM_UDIa.Name = ZoneResultDisplays.CBDM_UDIa.ToString();
                tsmi_Results_CBDM.DropDownItems.Add(tsmi_Results_CBDM_UDIt);
                zoneDisplayResultMenuItems.Add(ZoneResultDisplays.CBDM_UDIt.ToString(), tsmi_Results_CBDM_UDIt);
                tsmi_Results_CBDM_UDIt.Click += new EventHandler(DisplayResult_Clicked);
                tsmi_Results_CBDM_UDIt.Name = ZoneResultDisplays.CBDM_UDIt.ToString();
                tsmi_Results_CBDM.DropDownItems.Add(tsmi_Results_CBDM_UDIe);
                zoneDisplayResultMenuItems.Add(ZoneResultDisplays.CBDM_UDIe.ToString(), tsmi_Results_CBDM_UDIe);
                tsmi_Results_CBDM_UDIe.Click += new EventHandler(DisplayResult_Clicked);
                tsmi_Results_CBDM_UDIe.Name = ZoneResultDisplays.CBDM_UDIe.ToString();
                tsmi_Results_CBDM.DropDownItems.Add(tsmi_Results_CBDM_DFa);
                zoneDisplayResultMenuItems.Add(ZoneResultDisplays.CBDM_DFa.ToString(), tsmi_Results_CBDM_DFa);
                tsmi_Results_CBDM_DFa.Click += new EventHandler(DisplayResult_Clicked);
                tsmi_Results_CBDM_DFa.Name = ZoneResultDisplays.CBDM_DFa.ToString();

                // One item per ColourMaps name, so adding an enum member adds a menu entry with no
                // other change here.
                foreach (string s in Enum.GetNames(typeof(ColourMaps)))
                {
                    ToolStripMenuItem tsmi = new ToolStripMenuItem(s);
                    tsmi.Name = s;
                    tsmi.Click += new EventHandler(ColourMap_Clicked);
                    tsmi_ColourMap.DropDownItems.Add(tsmi);
                    colourMapMenuItems.Add(s, tsmi);
                }

                // Click toggles the check mark; CheckedChanged then pushes the new state into the
                // plan.
                tsmi_ShowLegend.Click += new EventHandler(ToolstripCheckableClicked);
                tsmi_ShowFooter.Click += new EventHandler(ToolstripCheckableClicked);
                tsmi_ShowTitle.Click += new EventHandler(ToolstripCheckableClicked);

                tsmi_ShowLegend.CheckedChanged += new EventHandler(ShowLegend_CheckedChanged);
                tsmi_ShowFooter.CheckedChanged += new EventHandler(ShowFooter_CheckedChanged);
            }

            // Runs on every call, not just the first, so the marks reflect the current plan's
            // settings each time the menu is requested.
            RefreshCheckedStates();

            return defaultstrip;
        }

        /// <summary>
        /// Depends on zonePlan from getContextMenu; called before any getContextMenu call it throws
        /// NullReferenceException. Assigning Checked raises CheckedChanged when the value differs,
        /// so resyncing to a plan whose legend or footer state differs runs those handlers, which
        /// write the same value back and refresh the plan.
        /// </summary>
        public static void RefreshCheckedStates()
        {
            tsmi_ShowLegend.Checked = zonePlan.DisplaySettings.ColourBar.IsVisible;
            tsmi_ShowFooter.Checked = zonePlan.DisplaySettings.ShowFooter;
            RefreshColourmapChecked();
            RefreshResultsChecked();
        }
        
            
        private static void RefreshColourmapChecked()
        {
            foreach (KeyValuePair<string, ToolStripMenuItem> kvp in colourMapMenuItems)
            {
                if (zonePlan.DisplaySettings.ColourBar.CurrentColourMapName.ToString() == kvp.Key)
                {
                    kvp.Value.Checked = true;
                }
                else
                {
                    kvp.Value.Checked = false;
                }
            }
        }

        private static void RefreshResultsChecked()
        {
            // Every enum name is tried and those without a menu item are skipped by TryGetValue,
            // so only the item matching the current display ends checked, if it has one.
            ZoneResultDisplays currentDisplay = zonePlan.CurrentDisplayedResults;

            foreach (string s in Enum.GetNames(typeof(ZoneResultDisplays)))
            {
                if (zoneDisplayResultMenuItems.TryGetValue(s, out ToolStripMenuItem item))
                    item.Checked = currentDisplay.ToString() == s;
            }

            // The CBDM parent has no enum entry; it is checked when the current display's name
            // contains "CBDM", for example CBDM_UDIa.
            if (currentDisplay.ToString().Contains("CBDM"))
                tsmi_Results_CBDM.Checked = true;
            else
                tsmi_Results_CBDM.Checked = false;

        }

        /// <summary>
        /// Runs both on a user toggle and on a resync from RefreshCheckedStates, so it simply
        /// copies the check state into the settings and redraws.
        /// </summary>
        static void ShowLegend_CheckedChanged(object sender, EventArgs e)
        {
            zonePlan.DisplaySettings.ColourBar.IsVisible = ((ToolStripMenuItem)sender).Checked;
            zonePlan.Refresh();
        }

        static void ShowFooter_CheckedChanged(object sender, EventArgs e)
        {
            zonePlan.DisplaySettings.ShowFooter = ((ToolStripMenuItem)sender).Checked;
            zonePlan.Refresh();
        }

        static void ToolstripCheckableClicked(object sender, EventArgs e)
        {
            ((ToolStripMenuItem)sender).Checked = ((ToolStripMenuItem)sender).Checked == false;
        }

        static void ColourMap_Clicked(object sender, EventArgs e)
        {
            ToolStripMenuItem tsmi = (ToolStripMenuItem)sender;
            ColourMaps m = (ColourMaps)Enum.Parse(typeof(ColourMaps), tsmi.Name);
            zonePlan.DisplaySettings.ColourBar.SetColourMap(m);
            zonePlan.Refresh();
        }

        static void DisplayResult_Clicked(object sender, EventArgs e)
        {
            ToolStripMenuItem tsmi = (ToolStripMenuItem)sender;
            ZoneResultDisplays disp = (ZoneResultDisplays)Enum.Parse(typeof(ZoneResultDisplays), tsmi.Name);
            zonePlan.DisplayResults(disp);
            zonePlan.Refresh();
        }


    }
}
