/*
 * Lists the simulated TSD files in a tree, produces a TM59 report for one file at a time on a
 * background worker, and shows the result in the embedded report panel. Initialise fills the tree
 * from DataStorage.simulateList and at once starts a report for the first entry; double-clicking a
 * node starts one for that node's file. On the worker thread the zone arguments are built once
 * into _args, published to the static reportGlobals state, and createTM59Report is run. Progress
 * and completion events then switch the layout between the progress bar and the report view. The
 * tree is disabled while a report runs, so a second RunWorkerAsync cannot be requested on the busy
 * worker.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using CYDAFEN.Controls.Tree;
using CYDAFEN.Controls.Tree.NodeControls;
using CYDAFEN.ReportGenerator;
using CYDAFEN.ReportGenerator.Data;
using static CYDAFEN.ReportGenerator.reportEnums;
using TM59Wizard.Data;
using TM59Wizard.Other;

namespace TM59Wizard.Panels
{
    /// <summary>
    /// Panel that produces and displays the TM59 reports
    /// </summary>
    public partial class pnlReports : pnlBase
    {
        /// <summary>
        /// The two layouts UIChanging switches between: the report row shown, or the progress row
        /// shown.
        /// </summary>
        private enum resizeOptions
        {
            displayReport, displayProgress
        }

        #region fields

        private CYDAFEN.Controls.Tree.TreeModel model;
        /// <summary>
        /// Last text given to toolTip1, so MouseMove resets the tooltip only when the hovered file
        /// changes.
        /// </summary>
        private string currentToolTipText;
        /// <summary>
        /// Built by createArgs the first time a report is made; later reports on this panel reuse
        /// it as it is.
        /// </summary>
        private pnlDomOverheatArgClass _args;
        /// <summary>
        /// Single worker shared by the first report from Initialise and by every double-click
        /// report.
        /// </summary>
        private BackgroundWorker reportWorker = new BackgroundWorker();
        #endregion

        public pnlReports()
        {
            InitializeComponent();
            // Replaces the designer's fixed "File" header with the localised text.
            tvwReports.Columns[0].Header = RM.GetString("pnlReports_tvwReports_Column0");

            // Without this, the ReportProgress calls made during report creation would throw
            // InvalidOperationException.
            reportWorker.WorkerReportsProgress = true;

            reportWorker.DoWork += new DoWorkEventHandler(this.reportWorker_DoWork);
            reportWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(this.reportWorker_RunWorkerCompleted);
            reportWorker.ProgressChanged += new ProgressChangedEventHandler(this.reportWorker_ProgressChanged);
        }

        public override bool Initialise()
        {
            model = new CYDAFEN.Controls.Tree.TreeModel();
            //Build the list of TSDs
            foreach (HelperTBD htbd in DataStorage.simulateList)
            {
                // The node keeps the full path, while the tree column shows TSDFileName, the last
                // backslash-separated segment; for example, "C:\proj\run1.tsd" shows as
                // "run1.tsd".
                ReportNode tmpNode = new ReportNode(htbd.TSDFilepath);
                model.Nodes.Add(tmpNode);
            }

            //Push and the model to the list and refresh
            tvwReports.Model = model;
            tvwReports.Refresh();

            // Element 0 must exist, so an empty simulateList throws here. The path string passed
            // is what DoWork checks for.
            reportWorker.RunWorkerAsync(DataStorage.simulateList[0].TSDFilepath);
            UIChanging(resizeOptions.displayProgress);
            return true;
        }

        #region report functions
        /// <summary>
        /// Runs on the worker thread. It clears the report panel, makes sure _args exists, and
        /// reports 5%. It then writes the arguments, report type and single file into reportGlobals
        /// before createTM59Report does the rest, reporting progress through bWorker. It returns
        /// true whenever no exception is thrown.
        /// </summary>
        private bool createReport_2017(string filepath, ref BackgroundWorker bWorker)
        {
            pnlMain1.ClearDataSources();
            pnlMain1.ClearParameters();
            if (_args == null)
            {
                createArgs();
            }
            bWorker.ReportProgress(5);

            reportGlobals.args = _args;
            pnlMain1.SetReportType(ReportType.DomesticOverheating_2017);

            // The list is cleared first so that the report covers only this one file, not files
            // from earlier runs.
            reportGlobals.FilesList.Clear();
            reportGlobals.FilesList.Add(filepath);
            reportGlobals.FilePath = filepath;
            reportGlobals.createTM59Report(ref bWorker);

            return true;
        }

        /// <summary>
        /// As createReport_2017, with the 2026 version set on the arguments for this report only:
        /// 004's createTM59Report then makes the 2026 report and sets its report type.
        /// </summary>
        private bool createReport_2026(string filepath, ref BackgroundWorker bWorker)
        {
            // The arguments must exist before the version is set on them; createReport_2017 then
            // finds them non-null and keeps this version.
            if (_args == null)
            {
                createArgs();
            }
            _args.Version = "2026";
            try
            {
                return createReport_2017(filepath, ref bWorker);
            }
            finally
            {
                // This runs even if report creation throws, so the cached _args is never left at
                // "2026" for a later report.
                _args.Version = "2017";
            }
        }

        /// <summary>
        /// Builds one ZoneItem per entry of MainTBD.ZoneDataDict, under the same key, with export
        /// on and the day-by-day breakdown off. A ReportCriteria value outside the four handled
        /// ones throws NotImplementedException, which reaches RunWorkerCompleted as e.Error.
        /// </summary>
        private void createArgs()
        {
            _args = new pnlDomOverheatArgClass();
            _args.selectedCatInt = DataStorage.optionsArgs.buildingCatIndex;
            _args.selectedCat = DataStorage.optionsArgs.buildingCat;
            _args.dayByDayBreakdown = false;
            _args.showWeatherTable = DataStorage.optionsArgs.reportWeatherData;

            var kvps = new Dictionary<string, pnlDomOverheat.ZoneItem>();
            bool custWind = false;

            foreach (KeyValuePair<string, ZoneData> kvp in MainTBD.ZoneDataDict)
            {
                pnlDomOverheat.ZoneItem tmpZItem = new pnlDomOverheat.ZoneItem();
                tmpZItem.export = true;
                tmpZItem.guid = kvp.Value.GUID;

                tmpZItem.name = kvp.Value.ZoneName;

                //Code for the wind speed override
                if (TM59Config.Version == CYDAFEN.ReportGenerator.Data.Enums.TM59Version.V2017)
                {
                    // Under V2017, the zone's WindSpeed is used as the air speed and the fan speed
                    // is 0; any value other than 0.1 marks the run as having custom wind speeds.
                    tmpZItem.windspeed = kvp.Value.WindSpeed;
                    tmpZItem.CeilingFanSpeed = 0;
                    if (tmpZItem.windspeed != 0.1)
                        custWind = true;
                }
                else
                {
                    // Under other versions, the air speed is fixed at 0.1 and the zone's WindSpeed
                    // becomes the ceiling fan speed instead, so custWind stays false.
                    tmpZItem.windspeed = 0.1f;
                    tmpZItem.CeilingFanSpeed = kvp.Value.WindSpeed;
                }

                if (kvp.Value.ReportCriteria == TM59Wizard.Data.ReportCriteria.NatVent)
                {
                    // System indices are not in the order of these checks: NatVent 0, MechVent 1,
                    // MechCooled 2, Communal 3.
                    tmpZItem.systemTypeInt = 0;
                    tmpZItem.systemType = reportGlobals.RM.GetString("pnlDomOverheat_NatVent");
                }
                else if (kvp.Value.ReportCriteria == TM59Wizard.Data.ReportCriteria.MechCooled)
                {
                    tmpZItem.systemTypeInt = 2;
                    tmpZItem.systemType = reportGlobals.RM.GetString("pnlDomOverheat_MechCooled");
                }
                else if (kvp.Value.ReportCriteria == TM59Wizard.Data.ReportCriteria.MechVent)
                {
                    tmpZItem.systemTypeInt = 1;
                    tmpZItem.systemType = reportGlobals.RM.GetString("pnlDomOverheat_MechVent");
                }
                else if (kvp.Value.ReportCriteria == TM59Wizard.Data.ReportCriteria.Communal)
                {
                    tmpZItem.systemTypeInt = 3;
                    tmpZItem.systemType = reportGlobals.RM.GetString("pnlDomOverheat_Communal");
                }
                else
                {
                    throw new NotImplementedException("Unknown report criteria type");
                }

                if (kvp.Value.RoomType == TM59Wizard.Data.RoomType.SingleBedroom
                    || kvp.Value.RoomType == TM59Wizard.Data.RoomType.DoubleBedroom)
                {
                    // Single and double bedrooms both map to bedroom index 0; HomeOffice maps to 3
                    // and Other to 2.
                    tmpZItem.roomUseInt = 0;
                    tmpZItem.roomUse = reportGlobals.RM.GetString("pnlDomOverheat_Bedroom");
                }
                else if (kvp.Value.RoomType == TM59Wizard.Data.RoomType.HomeOffice)
                {
                    tmpZItem.roomUseInt = 3;
                    tmpZItem.roomUse = reportGlobals.RM.GetString("pnlDomOverheat_HomeOffice");
                }
                else if (kvp.Value.RoomType == TM59Wizard.Data.RoomType.Other)
                {
                    tmpZItem.roomUseInt = 2;
                    tmpZItem.roomUse = reportGlobals.RM.GetString("pnlDomOverheat_Other");
                }
                else
                {
                    // Any other room type falls through to index 1 with the LR_Kitchen string.
                    tmpZItem.roomUseInt = 1;
                    tmpZItem.roomUse = reportGlobals.RM.GetString("pnlDomOverheat_LR_Kitchen");
                }

                kvps.Add(kvp.Key, tmpZItem);
            }
            _args.customWindSpeeds = custWind;
            _args.model = kvps;
        }
        #endregion

        /// <summary>
        /// Gives one row 100 percent and collapses the other to a 1-pixel absolute height. Showing
        /// the report re-enables the tree and resets the bar to 0; showing progress disables the
        /// tree so that no double-click reaches the busy worker.
        /// </summary>
        private void UIChanging(resizeOptions option)
        {
            switch (option)
            {
                case resizeOptions.displayReport:
                    tableLayoutPanel1.RowStyles[0].SizeType = SizeType.Percent;
                    tableLayoutPanel1.RowStyles[0].Height = 100;
                    tableLayoutPanel1.RowStyles[1].SizeType = SizeType.Absolute;
                    tableLayoutPanel1.RowStyles[1].Height = 1;
                    tvwReports.Enabled = true;
                    prbProgress.Value = 0;
                    break;
                case resizeOptions.displayProgress:
                    tableLayoutPanel1.RowStyles[0].SizeType = SizeType.Absolute;
                    tableLayoutPanel1.RowStyles[0].Height = 1;
                    tableLayoutPanel1.RowStyles[1].SizeType = SizeType.Percent;
                    tableLayoutPanel1.RowStyles[1].Height = 100;
                    tvwReports.Enabled = false;
                    break;
            }
        }

        #region UI
        private void tvwReports_NodeMouseDoubleClick(object sender, TreeNodeAdvMouseEventArgs e)
        {
            // Only nodes whose Tag is a ReportNode, as added in Initialise, start a report.
            if (e.Node.Tag is ReportNode tmpNode)
            {
                reportWorker.RunWorkerAsync(tmpNode.TSDFilepath);
                UIChanging(resizeOptions.displayProgress);
            }
        }
        #endregion

        #region background worker
        private void reportWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            if (e.Argument is string)
            {
                // Sets the worker thread's UI culture to the registry-selected language so that
                // resource lookups during report creation use it; for example, a registry value of
                // 0x0407 has low byte 7, which gives "de-DE".
                Thread.CurrentThread.CurrentUICulture = CultureInfo.GetCultureInfo(RM.OurLanguage());
                switch (TM59Config.Version)
                {
                    case CYDAFEN.ReportGenerator.Data.Enums.TM59Version.V2017:
                        createReport_2017((string)e.Argument, ref reportWorker);
                        break;
                    case CYDAFEN.ReportGenerator.Data.Enums.TM59Version.V2026:
                        createReport_2026((string)e.Argument, ref reportWorker);
                        break;
                    default:
                        // Exceptions thrown here or inside report creation are caught by the
                        // worker and handed to RunWorkerCompleted as e.Error.
                        throw new NotSupportedException($"Unsupported TM59 version: {TM59Config.Version.ToString()}");
                }
            }
            else
            {
                // Reached when the argument is not a string, which includes a null TSD path passed
                // from the tree or the list.
                MessageBox.Show(RM.GetString("pnlReports_ReportNotProduced"), RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Both branches restore the report layout, so the tree is enabled again even after a
        /// failed report.
        /// </summary>
        private void reportWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (e.Error == null)
            {
                pnlMain1.ShowReport();
                pnlMain1.refreshReportView();
                UIChanging(resizeOptions.displayReport);
            }
            else
            {
                MessageBox.Show(e.Error.Message.ToString(), RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error);
                UIChanging(resizeOptions.displayReport);
            }
        }

        private void reportWorker_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            // The percentage goes straight into Value, so each reported value must lie within the
            // bar's default 0 to 100 range, or the assignment throws.
            prbProgress.Value = e.ProgressPercentage;
        }
        #endregion

        #region tooltip
        private void tvwReports_MouseMove(object sender, MouseEventArgs e)
        {
            string toolStripToolTipText;
            Node _node;

            // The cursor position is converted to tree coordinates because GetNodeAt is given a
            // point relative to the tree.
            TreeNodeAdv _n = tvwReports.GetNodeAt(tvwReports.PointToClient(Control.MousePosition));
            if (_n == null)
            {
                // The tooltip is hidden over empty space and over any node that is not a
                // ReportNode.
                toolTip1.Hide(tvwReports);
                return;
            }

            if (_n.Tag is ReportNode)
            {
                _node = (ReportNode)_n.Tag;
                toolStripToolTipText = ((ReportNode)_node).TSDFileName;
            }
            else
            {
                toolTip1.Hide(tvwReports);
                return;
            }

            if ((toolStripToolTipText != null) && (toolStripToolTipText != currentToolTipText))
            {
                // Hiding right after setting the new text removes any popup still showing the
                // previous file's name.
                toolTip1.SetToolTip(tvwReports, toolStripToolTipText);
                toolTip1.Hide(tvwReports);
                currentToolTipText = toolStripToolTipText;
            }
        }
        #endregion
    }

    /// <summary>
    /// Stores the information needed for the report treeview
    /// </summary>
    public class ReportNode : CYDAFEN.Controls.Tree.Node
    {
        /// <summary>
        /// TSD filepath
        /// </summary>
        public string TSDFilepath { get; set; }

        /// <summary>
        /// TSD filename
        /// </summary>
        public string TSDFileName { get => TSDFilepath.Split('\\').Last<string>(); }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="filepath">File path of the TSD</param>
        public ReportNode(string filepath) => TSDFilepath = filepath;
    }
}
