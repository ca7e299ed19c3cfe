/*
 * Shows zone gain settings and hourly profiles in a ReoGrid workbook, checks what the user types
 * or pastes, and converts the sheets back into the shared profile and zone dictionaries.
 * RefreshView builds six sheets from MainTBD: zones, occupancy, equipment, thermostat, schedule
 * and a hidden settings sheet. readDataFromReoGridControl does the reverse: it replaces the custom
 * profiles, updates known zones and takes the TM59 version from settings cell B1. Initialise reads
 * a saved workbook through an off-screen control before the first refresh, and Validate reads the
 * visible grid and then saves it to the same path. Many methods depend on the fixed sheet order
 * and column indices, and on currentWorkSheetInt, which picks the rules applied to edits.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using TasConv;
using TM59Wizard.Data;
using TM59Wizard.Error_Form;
using unvell.ReoGrid;
using unvell.ReoGrid.CellTypes;
using unvell.ReoGrid.Data;
using unvell.ReoGrid.DataFormat;
using unvell.ReoGrid.Events;
using unvell.ReoGrid.IO;
using TM59Version = CYDAFEN.ReportGenerator.Data.Enums.TM59Version;
using NaturalComparer = CYDAFEN.ReportGenerator.NaturalComparer;

namespace TM59Wizard.Panels
{
    public partial class pnlGainsSetup : pnlBase
    {
        /// <summary>
        /// Index of the sheet last shown. It is updated at the end of the worksheet-changed
        /// handler, so during that handler it still names the sheet being left, and
        /// cellDataValidationAndSetting uses it to choose which rules apply to an edit.
        /// </summary>
        private int currentWorkSheetInt = 0; // Looking at occupancy profiles
        /// <summary>
        /// Unit currently shown in zones column 9. setZoneDouble writes ventilation under this
        /// unit, and readDataFromReoGridControl switches it back to ACH before reading anything.
        /// </summary>
        private ZoneData.VentAirFlowUnit _ventUnit = ZoneData.VentAirFlowUnit.ACH;
        /// <summary>
        /// Time the last autofill message was shown; autofillCheck shows another only once 1.5
        /// seconds have passed since it.
        /// </summary>
        private DateTime storedTime = DateTime.Now;
        /// <summary>
        /// Off-screen grid that Initialise loads the saved workbook into, so the visible grid is
        /// not touched; it is disposed and set to null after that one load.
        /// </summary>
        private ReoGridControl readInControl = new ReoGridControl();

        // The current worksheet changed event handler needs to be removed when refreshing workbook
        private EventHandler _currentWorksheetChangedHandler;

        // Default wind speed value
        private readonly TasUnit _defaultWindSpeed = new TasUnit();

        /// <summary>
        /// Builds the designer controls, sets the wind-speed default, selects the second version
        /// item and only then subscribes to version changes.
        /// </summary>
        public pnlGainsSetup()
        {
            InitializeComponent();

            // Default initialise windSpeed
            _defaultWindSpeed.Init(0.1, 32);

            // Load before user is able to change
            tsVersion.SelectedIndex = 1;
            // Subscribing after the SelectedIndex assignment means the initial selection does not
            // run the version handler before the grid has its sheets.
            tsVersion.SelectedIndexChanged += TsVersion_SelectedIndexChanged;

            // Create the handler once so it can be removed and reattached
            _currentWorksheetChangedHandler = reoGridControl1_CurrentWorksheetChanged;
        }

        /// <summary>
        /// Writes the chosen year into the settings sheet before reading the grid back. The read
        /// ends by taking the version from settings B1, so the new choice survives it. If the read
        /// fails, the error is shown and the global version is left unchanged.
        /// </summary>
        private void TsVersion_SelectedIndexChanged(object sender, EventArgs e)
        {
            _ = reoGridControl1.Worksheets.FirstOrDefault(s => s.Name == "settings").Cells["B1"];
            // Item text such as "2026" becomes "V2026" so it can be parsed as a TM59Version
            // member.
            string versionStr = $"V{tsVersion.SelectedItem.ToString()}";

            // An item with no matching enum member throws before anything is written to the
            // settings sheet.
            if (!Enum.TryParse(versionStr, out TM59Version newVersion))
            {
                throw new Exception($"Unrecognised TM59 Version: {versionStr}");
            }

            SetVersionInSettingsSheet(newVersion);

            try
            {
                // The read checks every sheet and pushes the values into the shared dictionaries.
                // Its settings read-back assigns the index that is already selected, because B1
                // was just written from it.
                readDataFromReoGridControl(reoGridControl1);
            }

            catch (Exception v)
            {
                MessageBox.Show(v.Message.ToString(), Other.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand);
                return;
            }
            // The global version is set and the grid rebuilt only after a successful read, so the
            // dropdown options, the column 15 heading and the wind-speed display follow the new
            // version.
            TM59Config.SetVersion(newVersion);
            RefreshView();
        }

        /// <summary>
        /// Builds the empty sheets, imports the saved workbook if one exists, then draws the grid
        /// from the dictionaries. It returns true even when the import fails or not all zones are
        /// output.
        /// </summary>
        public override bool Initialise()
        {
            SetupReogridControlUI(); //Sets up the User Interface for the reogrid, in this tab.

            //Read in and convert the outputted reogrid save back to its respective dictionaries.
            if (File.Exists(MainTBD.ReoGridSavePath))
            {
                // Detached while the saved file is read, because the read sets
                // tsVersion.SelectedIndex from the file's settings sheet and would otherwise run
                // the version handler against the visible grid, which is still unfilled.
                tsVersion.SelectedIndexChanged -= TsVersion_SelectedIndexChanged;
                try
                {
                    // The saved values reach the dictionaries through the off-screen control;
                    // RefreshView below then redraws the visible grid from those dictionaries.
                    readInControl.Load(MainTBD.ReoGridSavePath, FileFormat.Excel2007);
                    readDataFromReoGridControl(readInControl);
                }
                catch (Exception v)
                {
                    // A failed import is reported but does not stop the panel opening. The
                    // dictionaries stay as the failed read left them, which can be partly updated
                    // because custom profiles are removed before any checks run.
                    MessageBox.Show(Other.RM.FmtStr("pnlGainsSetup_CouldNotImportSaveData", v.Message.ToString()), Other.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand);
                }

                // Re-attached whether or not the read succeeded.
                tsVersion.SelectedIndexChanged += TsVersion_SelectedIndexChanged;
                readInControl.Dispose();
                readInControl = null;
            }

            RefreshView();
            // Only a warning; initialisation still succeeds.
            if (!MainTBD.AllZonesOutput)
            {
                MessageBox.Show(Other.RM.GetString("pnlGainsSetup_NotAllZonesOutput"), Other.RM.GetString("Warning_Warning"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }

            return true;
        }

        public override bool Validate()
        {
            //Firstly, try reading in data to validate.
            try
            {
                // Reading the visible grid is the validation: any thrown message blocks leaving
                // the panel by returning false. The read also switches the ventilation column to
                // ACH, so the file saved below holds ACH values.
                readDataFromReoGridControl(reoGridControl1);
            }

            catch (Exception v)
            {
                MessageBox.Show(v.Message.ToString(), Other.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand);
                return false;
            }

            //Try to save to a write location.
            bool TryWriteLocation = true;
            // Retries the save until it succeeds or the user answers No. In both cases the panel
            // counts as valid, because the read above passed.
            while (TryWriteLocation)
            {
                try
                {
                    // Creates the save folder first so that a missing directory does not make the
                    // save fail.
                    if(!Directory.Exists(Path.GetDirectoryName(MainTBD.ReoGridSavePath)))
                    {
                        Directory.CreateDirectory(Path.GetDirectoryName(MainTBD.ReoGridSavePath));
                    }

                    reoGridControl1.Save(MainTBD.ReoGridSavePath, FileFormat.Excel2007);
                    TryWriteLocation = false;
                }
                catch (Exception)
                {
                    var result = MessageBox.Show(Other.RM.FmtStr("reoGridControl1_CannotSaveFile", MainTBD.ReoGridSavePath), Other.RM.GetString("Error_Error"), MessageBoxButtons.YesNo, MessageBoxIcon.Hand);
                    if (result == DialogResult.No)
                        break;
                }
            }

            return true;
        }

        //Called when a cell in the reogrid control is edited.
        private void sheet_AfterCellEdit(object sender, CellAfterEditEventArgs e)
        {
            // Sends a user edit through the sheet-specific checks, which write accepted text into
            // the cell themselves. e.NewData is then set to whatever the cell holds, so a rejected
            // value leaves the old content in place and an accepted one is kept.
            try
            {
                Worksheet s = sender as Worksheet ?? throw new Exception("The edit event was triggered by an object that is not a worksheet");
                // x is null when the value was written as typed. Otherwise it holds a message,
                // either for a rejected value or for a profile name that had to be renamed.
                string x = cellDataValidationAndSetting(ref s, (String)e.NewData, e.Cell.Row, e.Cell.Column);

                //Clears the data that the user tried to enter.
                e.NewData = s[e.Cell.Row, e.Cell.Column];

                if (x != null)
                {
                    MessageBox.Show(x, Other.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand);
                }

            }
            catch (Exception ex)
            {
                // Any failure here, including a sender that is not a worksheet, is shown to the
                // user rather than passed back to the grid.
                MessageBox.Show(ex.Message.ToString(), Other.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
        }

        //Called when cell data has changed, to check which sheet it was and if anything need to be done.
        private void sheet_CellDataChanged(object sender, CellEventArgs e)
        {
            try
            {
                //If the worksheet is the "zones" sheet, and the room type column is edited apply the proper profiles.
                if (e.Cell.Worksheet.Equals(reoGridControl1.Worksheets[Other.RM.GetString("reoGridControl1_ZonesSheetName")]))
                {
                    // Only column 3 (room type) on the zones sheet triggers presets. Writes to
                    // other cells, including columns 4 and 5 filled by the presets, pass through
                    // with no action.
                    if (e.Cell.Column == 3)
                    {
                        Worksheet sheet = e.Cell.Worksheet;
                        int row = e.Cell.Row;
                        applyOccAndEquipProfilesToZones(e, ref sheet, row);
                    }
                }
            }

            catch (Exception v)
            {
                MessageBox.Show(v.Message.ToString(), Other.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
        }

        //Called when pasting on the reogrid sheets, to ensure that correct data is being pasted.
        private void sheet_BeforePaste(object sender, BeforeRangeOperationEventArgs e)
        {
            // Takes over the grid's own paste. The clipboard text is split into lines and
            // tab-separated fields, each target cell is checked and written one at a time,
            // problems are collected for an error form, and the built-in paste is cancelled at the
            // end in every case.
            try
            {
                Worksheet sheet = sender as Worksheet ?? throw new Exception("The paste event was triggered by an object that is not a worksheet");

                //Creates a list of errors to be fowarded to a form to be displayed after the paste.
                List<ErrorNodes> errorList = new List<ErrorNodes>();

                //The data being pasted.
                string[] clipboardStrings = Clipboard.GetText().Split(new[] { "\r\n", "\n" }, StringSplitOptions.None);
                // rowCount indexes the clipboard line and colCount the field within that line,
                // counted apart from the target row and column.
                int rowCount = 0;
                int colCount = 0;

                for (int i = e.Range.Row; i <= e.Range.EndRow; i++)
                {
                    if (rowCount >= clipboardStrings.Count())
                    {
                        rowCount = 0;
                    }
                    string[] row = clipboardStrings[rowCount].Split('\t');
                    colCount = 0;
                    for (int j = e.Range.Col; j <= e.Range.EndCol; j++)
                    {
                        // Columns do not repeat: target columns beyond the number of fields on the
                        // line are left as they are.
                        if (colCount < row.Count())
                        {
                            Cell pasteCell = sheet.Cells[i, j];
                            //Checks to see if the cell is read only.
                            if (pasteCell.IsReadOnly)
                            {
                                // A read-only cell uses up a field and adds a warning. The warning
                                // gives the value in column 1 of that row and the header text
                                // before the first '(', so a header "Ventilation (ach)" is
                                // reported as "Ventilation ".
                                colCount++;
                                errorList.Add(new ErrorNodes(Other.RM.FmtStr("ReoGridControl1_Validation_Warning", Other.RM.GetString("ReoGridControl1_Validation_ReadOnlyCell")), IssueType.Warning, sheet[i, 1].ToString(), sheet.ColumnHeaders[j].Text.Split('(').First()));
                            }

                            //Ignores if the cell is not visible
                            else if (!pasteCell.IsVisible)
                            {
                                // Hidden cells use up a field without any message.
                                colCount++;
                            }

                            //checks to see if the cell is a dropdown.
                            else if (pasteCell.Body is DropdownListCell body)
                            {
                                // A dropdown accepts only an exact match with one of its items;
                                // otherwise the cell keeps its value and an error is recorded.
                                if (body.Items.Contains(row[colCount]))
                                {
                                    sheet[i, j] = row[colCount];
                                }
                                else
                                {
                                    errorList.Add(new ErrorNodes(Other.RM.FmtStr("ReoGridControl1_Validation_Error", Other.RM.GetString("ReoGridControl1_Validation_Dropdown")), IssueType.Error, sheet[i, 1].ToString(), sheet.ColumnHeaders[j].Text.Split('(').First()));
                                }
                                colCount++;
                            }

                            //Validates and sets the other cells, and returns an error if one has been found.
                            else
                            {
                                // Other cells go through the same checks as a typed edit, and
                                // those checks write the value themselves when it passes.
                                string errorMessage = cellDataValidationAndSetting(ref sheet, row[colCount], i, j);

                                if (errorMessage != null)
                                {
                                    errorList.Add(new ErrorNodes(Other.RM.FmtStr("ReoGridControl1_Validation_Error", errorMessage), IssueType.Error, Convert.ToString(sheet[i, 1]), sheet.ColumnHeaders[j].Text.Split('(').First()));
                                }

                                colCount++;
                            }
                        }
                    }
                    rowCount++;
                }

                // All collected warnings and errors are shown together in a non-modal form once
                // the whole range has been processed.
                if (errorList.Count != 0)
                {
                    var errorForm = new ErrorForm(errorList);
                    errorForm.Show();
                }
            }

            catch (Exception v)
            {
                MessageBox.Show(Other.RM.FmtStr("Error_PasteCouldNotComplete", v.Message), Other.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }

            // Cancelled even after an exception. Values were already written cell by cell, and the
            // grid's own paste would bypass the checks.
            e.IsCancelled = true;
        }

        //Called when the reogrid worksheet has changed to attempt to apply dropdowns.
        private void reoGridControl1_CurrentWorksheetChanged(object sender, EventArgs e)
        {
            // When the user leaves a profile sheet, rebuilds the matching dropdowns on the zones
            // sheet from the names now on that sheet, then records the index of the sheet now
            // shown.
            try
            {
                ReoGridControl control = sender as ReoGridControl ?? throw new NullReferenceException("A control which is not a ReoGridControl has triggered a change in worksheet.");
                // Sheet 0 is the zones sheet in the order SetupReogridControlUI builds.
                Worksheet zonesSheet = control.Worksheets[0];
                // Shared across all rows in one case, so each source sheet's name column is read
                // once. In cases 3 and 4 both columns draw on the same sheet, so one list serves
                // both.
                List<String> previousCreatedList = null;

                //Applys the profile names of the appropriate sheets to the zones sheet in the right category.
                switch (currentWorkSheetInt)
                {
                    //Occ and Equipment
                    case 1:
                        // Leaving occupancy (sheet 1) rebuilds column 4 in every zone row whose
                        // room-type cell (column 3) is editable.
                        for (int rowCount = 0; rowCount < zonesSheet.RowCount; rowCount++)
                        {
                            if (!zonesSheet.Cells[rowCount, 3].IsReadOnly)
                            {
                                applyDropdownToCell(control.Worksheets[1], ref zonesSheet, rowCount, 4, ref previousCreatedList);
                            }
                        }
                        break;
                    case 2:
                        // Leaving equipment (sheet 2) rebuilds column 5 in rows whose column 4
                        // cell is editable.
                        for (int rowCount = 0; rowCount < zonesSheet.RowCount; rowCount++)
                        {
                            if (!zonesSheet.Cells[rowCount, 4].IsReadOnly)
                            {
                                applyDropdownToCell(control.Worksheets[2], ref zonesSheet, rowCount, 5, ref previousCreatedList);
                            }
                        }
                        break;
                    case 3:
                        // Leaving thermostats (sheet 3) rebuilds heating (column 11) and cooling
                        // (column 12) in every row.
                        for (int rowCount = 0; rowCount < zonesSheet.RowCount; rowCount++)
                        {
                            // Thermostat sheet is always index 3
                            applyDropdownToCell(control.Worksheets[3], ref zonesSheet, rowCount, 11, ref previousCreatedList);
                            applyDropdownToCell(control.Worksheets[3], ref zonesSheet, rowCount, 12, ref previousCreatedList);
                        }
                        break;
                    case 4:
                        // Leaving schedules (sheet 4) rebuilds lighting schedule (column 7) and
                        // ventilation schedule (column 10). With fewer than five sheets the
                        // handler returns before it records the new current sheet.
                        if (control.Worksheets.Count < 5)
                        {
                            // If there is no schedule sheet, don't apply schedule dropdowns
                            return;
                        }

                        for (int rowCount = 0; rowCount < zonesSheet.RowCount; rowCount++)
                        {
                            applyDropdownToCell(control.Worksheets[4], ref zonesSheet, rowCount, 7, ref previousCreatedList);
                            applyDropdownToCell(control.Worksheets[4], ref zonesSheet, rowCount, 10, ref previousCreatedList);
                        }
                        break;

                    default:
                        // An index above 5 throws. The catch below shows the message, and
                        // currentWorkSheetInt keeps its old value.
                        throw new NotImplementedException("There are more than 5 sheets in the workbook, the worksheet change event does not expect this!");

                    // Leaving the zones sheet (0) or the settings sheet (5) needs no dropdown
                    // rebuild.
                    case 0:
                    case 5:
                        break;
                }

                // Recorded last, so that the next change treats this sheet as the one being left.
                for (int i = 0; i < control.Worksheets.Count(); i++)
                {
                    if (control.Worksheets[i].Name == control.CurrentWorksheet.Name)
                    {
                        currentWorkSheetInt = i;
                    }
                }
            }

            catch (Exception v)
            {
                MessageBox.Show(v.Message.ToString(), Other.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
        }

        //Eleveates the need to override cells inside the reogrid
        void _sheet_BeforeRangeMove(object sender, BeforeCopyOrMoveRangeEventArgs e)
        {
            // Cancels every drag move or copy of a range, so cells change only through edits and
            // the checked paste.
            e.IsCancelled = true;
        }

        //Sets up the reogrid control to have proper headings and such ready for the user to input values.
        private void SetupReogridControlUI()
        {
            //Ensure the sheet context menu strip isn't activated.
            reoGridControl1.SheetTabContextMenuStrip = new ContextMenuStrip();

            //Initialise the default worksheet (the zones sheet).
            Worksheet sheet = reoGridControl1.CurrentWorksheet;
            // With no current sheet, a zones sheet is created and added; otherwise the current
            // sheet is renamed and reused as the zones sheet.
            if (sheet == null)
            {
                sheet = reoGridControl1.CreateWorksheet(Other.RM.GetString("reoGridControl1_ZonesSheetName"));
                reoGridControl1.AddWorksheet(sheet);
            }
            sheet.Name = Other.RM.GetString("reoGridControl1_ZonesSheetName");
            sheet.UseAutoFillSerial = false;

            //Set column headers, resources are for localisation purposes for if the language is non-English.
            sheet.ColumnHeaders[0].Text = "GUID";
            // The column indices fixed here (0 GUID, 1 name, 2 floor area, 3 room type, up to 15
            // wind or fan speed) are the numbers every reading and dropdown method uses.
            sheet.ColumnHeaders[1].Text = Other.RM.GetString("reoGridControl1_ZonesSheet_ZoneName");
            sheet.ColumnHeaders[2].Text = Other.RM.FmtStr("reoGridControl1_ZonesSheet_FloorArea", "m²");
            sheet.ColumnHeaders[3].Text = Other.RM.GetString("reoGridControl1_ZonesSheet_RoomType");
            sheet.ColumnHeaders[4].Text = Other.RM.GetString("reoGridControl1_ZonesSheet_OccupancyProfile");
            sheet.ColumnHeaders[5].Text = Other.RM.GetString("reoGridControl1_ZonesSheet_EquipmentProfile");
            sheet.ColumnHeaders[6].Text = Other.RM.FmtStr("reoGridControl1_ZonesSheet_LightingLoad", "W/m²");
            sheet.ColumnHeaders[7].Text = Other.RM.GetString("reoGridControl1_ZonesSheet_LightingSchedule");
            sheet.ColumnHeaders[8].Text = Other.RM.FmtStr("reoGridControl1_ZonesSheet_Infiltration", "ach");
            sheet.ColumnHeaders[9].Text = Other.RM.FmtStr("reoGridControl1_ZonesSheet_Ventilation", "ach");
            sheet.ColumnHeaders[10].Text = Other.RM.GetString("reoGridControl1_ZonesSheet_VentilationSch");
            sheet.ColumnHeaders[11].Text = Other.RM.GetString("reoGridControl1_ZonesSheet_HeatingThermostat");
            sheet.ColumnHeaders[12].Text = Other.RM.GetString("reoGridControl1_ZonesSheet_CoolingThermostat");
            sheet.ColumnHeaders[13].Text = Other.RM.FmtStr("reoGridControl1_ZonesSheet_PipeworkHeatLoss", "W");
            sheet.ColumnHeaders[14].Text = Other.RM.GetString("reoGridControl1_ZonesSheet_ReportCriteriaColHead");
            // The column 15 heading follows the version in force when the sheets are built;
            // RefreshView rebuilds them after a version switch.
            if (TM59Config.Version == TM59Version.V2017)
            {
                sheet.ColumnHeaders[15].Text = Other.RM.GetString("reoGridControl1_ZonesSheet_WindSpeedColHead") + " " + _defaultWindSpeed.GetUnitString();
            }
            else
            {
                sheet.ColumnHeaders[15].Text = Other.RM.GetString("reoGridControl1_ZonesSheet_CeilingFanAirSpeedColHead") + " " + _defaultWindSpeed.GetUnitString();
            }
            // Sixteen columns, with index 0 holding the zone's GUID key, hidden on the next line.
            sheet.ColumnCount = 16;

            //Hide the first column (GUIDs).
            sheet.HideColumns(0, 1);

            // Set the column widths.
            sheet.SetColumnsWidth(1, 1, 200);
            // SetColumnsWidth takes a start column and a count, so (4, 2, 160) sets both columns 4
            // and 5.
            sheet.SetColumnsWidth(2, 1, 120);
            sheet.SetColumnsWidth(3, 1, 200);
            sheet.SetColumnsWidth(4, 2, 160);
            sheet.SetColumnsWidth(6, 1, 150);
            sheet.SetColumnsWidth(7, 1, 200);
            sheet.SetColumnsWidth(8, 2, 135);
            sheet.SetColumnsWidth(10, 1, 200);
            sheet.SetColumnsWidth(11, 2, 160);
            sheet.SetColumnsWidth(13, 1, 160);
            sheet.SetColumnsWidth(14, 1, 160);
            sheet.SetColumnsWidth(15, 1, 135);

            // Create the sheet for the occupancy profiles.
            sheet = reoGridControl1.CreateWorksheet(Other.RM.GetString("reoGridControl1_OccupancySheetName"));
            // The occupancy sheet serves as the template: column 0 holds the profile name and
            // columns 1 to 24 the hourly values from 00-01 to 23-00.
            reoGridControl1.AddWorksheet(sheet);
            sheet.UseAutoFillSerial = false;
            sheet.ColumnHeaders[0].Text = Other.RM.GetString("reoGridControl1_OccupancySheet_ProName");
            sheet.ColumnHeaders[1].Text = "00-01";
            sheet.ColumnHeaders[2].Text = "01-02";
            sheet.ColumnHeaders[3].Text = "02-03";
            sheet.ColumnHeaders[4].Text = "03-04";
            sheet.ColumnHeaders[5].Text = "04-05";
            sheet.ColumnHeaders[6].Text = "05-06";
            sheet.ColumnHeaders[7].Text = "06-07";
            sheet.ColumnHeaders[8].Text = "07-08";
            sheet.ColumnHeaders[9].Text = "08-09";
            sheet.ColumnHeaders[10].Text = "09-10";
            sheet.ColumnHeaders[11].Text = "10-11";
            sheet.ColumnHeaders[12].Text = "11-12";
            sheet.ColumnHeaders[13].Text = "12-13";
            sheet.ColumnHeaders[14].Text = "13-14";
            sheet.ColumnHeaders[15].Text = "14-15";
            sheet.ColumnHeaders[16].Text = "15-16";
            sheet.ColumnHeaders[17].Text = "16-17";
            sheet.ColumnHeaders[18].Text = "17-18";
            sheet.ColumnHeaders[19].Text = "18-19";
            sheet.ColumnHeaders[20].Text = "19-20";
            sheet.ColumnHeaders[21].Text = "20-21";
            sheet.ColumnHeaders[22].Text = "21-22";
            sheet.ColumnHeaders[23].Text = "22-23";
            sheet.ColumnHeaders[24].Text = "23-00";
            // A name plus 24 hours; readDataFromReoGridControl reads exactly these 24 value
            // columns.
            sheet.ColumnCount = 25;

            sheet.SetColumnsWidth(0, 1, 300);
            sheet.SetColumnsWidth(1, sheet.ColumnCount, 50);

            //Then initialise the further sheets by just copying the first sheet.
            reoGridControl1.CopyWorksheet(1, 2, Other.RM.GetString("reoGridControl1_EquipmentSheetName"));
            // Copying sheet 1 gives equipment (2), thermostat (3) and schedule (4) the same hourly
            // layout. The reading code, the worksheet-changed handler and the name-clash check all
            // rely on this index order.
            reoGridControl1.CopyWorksheet(1, 3, Other.RM.GetString("reoGridControl1_ThermostatSheetName"));
            reoGridControl1.CopyWorksheet(1, 4, Other.RM.GetString("reoGridControl1_ScheduleSheetName"));

            // Handlers are attached to the five visible sheets only; the settings sheet is created
            // afterwards and gets none.
            foreach (Worksheet sht in reoGridControl1.Worksheets)
            {
                sht.BeforePaste += sheet_BeforePaste;
                sht.CellDataChanged += sheet_CellDataChanged;
                sht.AfterCellEdit += sheet_AfterCellEdit;
                sht.BeforeRangeMove += _sheet_BeforeRangeMove;
            }

            // Also create the settings sheet and make it invisible.
            Worksheet settingsSheet = reoGridControl1.CreateWorksheet("settings");

            //Adds the new created worksheet to the end of the reogrid as a tab.
            reoGridControl1.InsertWorksheet(reoGridControl1.Worksheets.Count(), settingsSheet);
            // The hidden settings sheet sits last (index 5), holds the version in B1 and is saved
            // with the workbook.
            settingsSheet.Visible = false;
        }

        //Sets style of cell to read only.
        private void makeCellReadOnly(Cell cell)
        {
            cell.IsReadOnly = true;
            // Grey text marks cells the user cannot change.
            cell.Style.TextColor = Color.DimGray;
        }

        //Allow the cell to be changed.
        private void makeCellEditable(Cell cell)
        {
            cell.IsReadOnly = false;
            cell.Style.TextColor = Color.Black;
        }

        //Creates a dropdown for from an array of strings.
        private DropdownListCell MakeDropdown(string[] values)
        {
            // The list opens from its dropdown button, not on any click in the cell.
            return new DropdownListCell((object[])values) { PullDownOnClick = false };
        }

        //Validates and converts data from the reogrid control.
        private void readDataFromReoGridControl(ReoGridControl control)
        {

            //Switch the ventilation back to ACH before reading
            aCHToolStripMenuItem_Click(null, null);

            // Clear out the profile dictionary for custom profiles only
            var customProfiles = MainTBD.ProfilesDict.Where(kvp => kvp.Value.CustomProfile).ToDictionary(kvp => kvp.Key, kvp => kvp.Value);
            // Removing the custom profiles first lets the sheets define them again. Built-in
            // profiles stay in the dictionary, so their names are already keys and their read-only
            // rows are skipped below.
            foreach (var customProfile in customProfiles)
            {
                MainTBD.ProfilesDict.Remove(customProfile.Key);
            }

            //Validates and converts the four profile worksheets (occupancy, equipment, thermostat, schedule).
            Worksheet sheet;

            int currentSheetNumber;
            // Sheets 1 to 4 hold occupancy, equipment, thermostat and schedule profiles. Each is
            // read from row 0 down to the first row with an empty name cell, so rows after a gap
            // are ignored.
            for (int sheetNumber = 1; sheetNumber <= 4; sheetNumber++)
            {
                sheet = control.Worksheets[sheetNumber];
                currentSheetNumber = 0;
                while (sheet[currentSheetNumber, 0] != null)
                {
                    //If there is a name clash do not add.
                    string key;
                    // A name already in the dictionary skips the row, whether it is built-in or
                    // was read earlier from any sheet, so the first occurrence wins.
                    if (MainTBD.ProfilesDict.ContainsKey(key = sheet.Cells[currentSheetNumber, 0].Data.ToString()))
                    {
                        currentSheetNumber++;
                        continue;
                    }

                    // Column i holds hour i-1: column 1 (00-01) goes to profile[0] and column 24
                    // (23-00) to profile[23].
                    float[] profile = new float[24];
                    string erroString = null;
                    for (int i = 1; i < 25; i++)
                    {
                        // On non-thermostat sheets each hour must be a non-negative number; on the
                        // thermostat sheet it must lie from -50 to 150.
                        if (sheetNumber != 3 && sheet[currentSheetNumber, i] != null && numericalValidation(sheet.Cells[currentSheetNumber, i].Data.ToString(), out erroString))
                        {
                            float.TryParse(sheet.Cells[currentSheetNumber, i].Data.ToString(), out profile[i - 1]);
                        }
                        else if (sheetNumber == 3 && sheet[currentSheetNumber, i] != null && numericalValidationThermostat(sheet.Cells[currentSheetNumber, i].Data.ToString(), out erroString))
                        {
                            float.TryParse(sheet.Cells[currentSheetNumber, i].Data.ToString(), out profile[i - 1]);
                        }
                        else
                        {
                            // The sheet with the failure is brought to the front before throwing,
                            // so the user sees where the problem is. The first failing cell ends
                            // the whole read, and profiles already read stay in the dictionary.
                            control.CurrentWorksheet = sheet;
                            if (erroString == null)
                            {
                                // erroString is still null only when the cell was empty, because
                                // no check ran on it.
                                erroString = Other.RM.FmtStr("pnlGains_NullProfileCell", key);
                            }
                            throw new Exception(erroString);
                        }
                    }

                    ProfileType profileType;
                    // sheetNumber is 1 to 4 here, so the default branch is not reached.
                    switch (sheetNumber)
                    {
                        case 1:
                            profileType = ProfileType.Occupancy;
                            break;
                        case 2:
                            profileType = ProfileType.Equipment;
                            break;
                        case 3:
                            profileType = ProfileType.Thermostat;
                            break;
                        case 4:
                            profileType = ProfileType.Schedule;
                            break;
                        default:
                            profileType = ProfileType.Occupancy;
                            break;
                    }
                    Profiles drawnProfile = new Profiles(key, profileType, profile, true);
                    MainTBD.ProfilesDict.Add(key, drawnProfile);
                    currentSheetNumber++;
                }
            }

            //Time to validate and convert Zones.
            sheet = control.Worksheets[0];
            ZoneData zone = null;
            string validationErrors = null;

            // Zone rows are read down to the first empty GUID cell. Each row is matched by GUID,
            // so the row order on the sheet does not matter.
            for (int rowNumber = 0; sheet[rowNumber, 0] != null; rowNumber++)
            {
                // Only zones that are already in the Zone Data Dictionary are updated
                if (MainTBD.ZoneDataDict.ContainsKey(sheet[rowNumber, 0].ToString()))
                {
                    // Rows whose GUID is not in the dictionary are skipped without an error.
                    zone = MainTBD.ZoneDataDict[sheet[rowNumber, 0].ToString()];

                    // Room type, occupancy and equipment
                    zone.setRoomType(sheet[rowNumber, 3].ToString(), sheet[rowNumber, 4].ToString(), sheet[rowNumber, 5].ToString());

                    // Lighting load and schedule
                    if (!setZoneDouble(sheet[rowNumber, 6].ToString(), zone, PropertySelect.LightingLoad, out validationErrors))
                        throw new Exception(validationErrors);
                    zone.setProfile(sheet[rowNumber, 7].ToString(), ProfileSelect.Lighting);

                    // Infiltration, ventilation and ventilation schedule
                    if (!setZoneDouble(sheet[rowNumber, 8].ToString(), zone, PropertySelect.Infiltration, out validationErrors))
                        throw new Exception(validationErrors);
                    // Each numeric column goes through setZoneDouble, and the first value that
                    // fails throws a message naming the zone, which ends the read.
                    if (!setZoneDouble(sheet[rowNumber, 9].ToString(), zone, PropertySelect.Ventilation, out validationErrors))
                        throw new Exception(validationErrors);
                    zone.setProfile(sheet[rowNumber, 10].ToString(), ProfileSelect.Ventilation);

                    // Thermostats
                    zone.setProfile(sheet[rowNumber, 11].ToString(), ProfileSelect.Heating);
                    zone.setProfile(sheet[rowNumber, 12].ToString(), ProfileSelect.Cooling);

                    // Pipework heat loss
                    if (!setZoneDouble(sheet[rowNumber, 13].ToString(), zone, PropertySelect.PipeHeatLoss, out validationErrors))
                        throw new Exception(validationErrors);

                    // Report criteria
                    string reportCriteria = sheet[rowNumber, 14]?.ToString().TrimStart(' ').TrimEnd(' ');
                    // Spaces at both ends are trimmed before the value is compared with the
                    // localized options, and an empty or unmatched value throws for that zone. All
                    // four options are accepted whatever the version, although 2017 offers only
                    // the first two in the dropdown.
                    if (reportCriteria == Other.RM.GetString("CriteriaOptions_NaturalVent"))
                    {
                        zone.ReportCriteria = ReportCriteria.NatVent;
                    }
                    else if (reportCriteria == Other.RM.GetString("CriteriaOptions_MechVent"))
                    {
                        zone.ReportCriteria = ReportCriteria.MechVent;
                    }
                    else if (reportCriteria == Other.RM.GetString("CriteriaOptions_MechCooled"))
                    {
                        zone.ReportCriteria = ReportCriteria.MechCooled;
                    }
                    else if (reportCriteria == Other.RM.GetString("CriteriaOptions_Communal"))
                    {
                        zone.ReportCriteria = ReportCriteria.Communal;
                    }
                    else
                    {
                        throw new Exception(Other.RM.FmtStr("CriteriaOptions_Error", zone.ZoneName));
                    }

                    // Wind speed / ceiling fan air speed
                    double windSpeed;
                    object windSpeedCell = sheet[rowNumber, 15];
                    // The wind-speed rules use TM59Config.Version as it stands on entry; the
                    // settings sheet is read only at the end of this method.
                    if (TM59Config.Version == TM59Version.V2026)
                    {
                        // In 2026 an empty cell or "None" is stored as null; any other text must
                        // parse as a number.
                        if (windSpeedCell == null || windSpeedCell.ToString() == "None")
                        {
                            zone.WindSpeed = null;
                        }
                        else if (double.TryParse(windSpeedCell.ToString(), out windSpeed))
                        {
                            zone.WindSpeed = windSpeed;
                        }
                        else
                        {
                            throw new Exception($"Invalid wind speed value for zone {sheet[rowNumber, 1]} (row {rowNumber + 1}).");
                        }
                    }
                    else if (TM59Config.Version == TM59Version.V2017)
                    {
                        // In 2017 an empty cell takes the default display value, and a parsed
                        // value below that default is rejected.
                        windSpeedCell = windSpeedCell ?? _defaultWindSpeed.GetDisplayVal();
                        zone.WindSpeed = double.TryParse(windSpeedCell.ToString(), out windSpeed) ? windSpeed : _defaultWindSpeed.GetDisplayVal();
                        if (windSpeed < _defaultWindSpeed.GetDisplayVal())
                        {
                            throw new Exception($"Wind speed for zone {sheet[rowNumber, 1]} (row {rowNumber + 1}) must be at least {_defaultWindSpeed.GetDisplayString()}.");
                        }
                    }
                    else
                    {
                        throw new NotImplementedException($"Unsupported TM59 version: {TM59Config.Version}");
                    }
                }
            }

            // The version is taken from settings B1 last. "2017" or "2026" selects the matching
            // item and global version, any other text throws, and a missing sheet or an empty B1
            // falls back to 2017.
            var settingsSheet = control.Worksheets.FirstOrDefault(s => s.Name == "settings");
            if (settingsSheet != null)
            {
                var versionCell = settingsSheet.Cells["B1"];
                if (versionCell != null && versionCell.Data != null)
                {
                    var versionString = versionCell.Data.ToString();
                    if (versionString == (2017).ToString())
                    {
                        // The assignment raises SelectedIndexChanged only when the index actually
                        // changes.
                        tsVersion.SelectedIndex = 0;
                        TM59Config.SetVersion(TM59Version.V2017);
                    }
                    else if (versionString == (2026).ToString())
                    {
                        tsVersion.SelectedIndex = 1;
                        TM59Config.SetVersion(TM59Version.V2026);
                    }
                    else
                    {
                        throw new Exception(Other.RM.FmtStr("SettingsSheet_InvalidVersion", versionString));
                    }
                }
                else
                {
                    tsVersion.SelectedIndex = 0;
                    TM59Config.SetVersion(TM59Version.V2017);
                }
            }
            else
            {
                tsVersion.SelectedIndex = 0;
                TM59Config.SetVersion(TM59Version.V2017);
            }
        }

        //Set the version in the settings sheet.
        private void SetVersionInSettingsSheet(TM59Version version)
        {
            // Adds the settings sheet at the end when it is missing, then writes the label in A1
            // and the year in B1. V2026 becomes "2026", the text the read-back compares against.
            Worksheet settingSheet = reoGridControl1.Worksheets.Where(x => x.Name == "settings").FirstOrDefault();

            if (settingSheet == null)
            {
                settingSheet = reoGridControl1.CreateWorksheet("settings");
                reoGridControl1.InsertWorksheet(reoGridControl1.Worksheets.Count(), settingSheet);
            }
            settingSheet["A1"] = "Version";
            settingSheet["B1"] = version.ToString().Replace("V", "");
        }

        //A function to automatically add profiles to a sheet.
        private void addProfilesToSheet(ref Worksheet sheet, IEnumerable<KeyValuePair<string, Profiles>> profileDict, ref int currentRow)
        {
            // Writes each profile from currentRow downwards; currentRow is passed by ref, so the
            // caller gets back the next free row. A built-in profile is made read-only in all 25
            // of its cells, while custom ones stay editable.
            foreach (KeyValuePair<string, Profiles> p in profileDict)
            {
                sheet[currentRow, 0] = p.Value.profileName;
                if (!p.Value.CustomProfile)
                {
                    makeCellReadOnly(sheet.Cells[currentRow, 0]);
                }

                for (int j = 1; j <= 24; j++)
                {
                    // Hourly values are rounded to two places and stored as text, so 0.456 becomes
                    // "0.46", and a custom profile read back keeps only the rounded value.
                    sheet[currentRow, j] = Math.Round(p.Value.ObtainProfile[j - 1], 2).ToString();
                    if (!p.Value.CustomProfile)
                    {
                        makeCellReadOnly(sheet.Cells[currentRow, j]);
                    }
                }
                currentRow++;
            }
        }

        //Apply and refresh new Occupancy and Equipment profiles to Zones when Room Type changes to preset
        private void applyOccAndEquipProfilesToZones(CellEventArgs e, ref Worksheet sheet, int currentRow)
        {
            // Uses the displayed text, which is the chosen dropdown item, and compares it with
            // each localized room type in turn.
            string roomType = e.Cell.DisplayText;

            // A room type that matches none of these leaves columns 4 and 5 unchanged before the
            // dropdowns are rebuilt.
            if (roomType == Other.RM.GetString("RoomTypeOptions_Studio"))
            {
                sheet[currentRow, 4] = Other.RM.GetString("ProfileName_StudioOcc");
                sheet[currentRow, 5] = Other.RM.GetString("ProfileName_LivingRoomKitchenGains");
            }
            else if (roomType == Other.RM.GetString("RoomTypeOptions_1BedAptLivingRoomKitchen"))
            {
                sheet[currentRow, 4] = Other.RM.GetString("ProfileName_1BedAptLivingKitchenOcc");
                sheet[currentRow, 5] = Other.RM.GetString("ProfileName_LivingRoomKitchenGains");
            }
            else if (roomType == Other.RM.GetString("RoomTypeOptions_1BedAptLivingRoom"))
            {
                sheet[currentRow, 4] = Other.RM.GetString("ProfileName_1BedAptLivingRoomOcc");
                sheet[currentRow, 5] = Other.RM.GetString("ProfileName_LivingRoomGains");
            }
            else if (roomType == Other.RM.GetString("RoomTypeOptions_1BedAptKitchen"))
            {
                sheet[currentRow, 4] = Other.RM.GetString("ProfileName_1BedAptKitchenOcc");
                sheet[currentRow, 5] = Other.RM.GetString("ProfileName_KitchenGains");
            }
            else if (roomType == Other.RM.GetString("RoomTypeOptions_2BedAptLivingRoomKitchen"))
            {
                sheet[currentRow, 4] = Other.RM.GetString("ProfileName_2BedAptLivingKitchenOcc");
                sheet[currentRow, 5] = Other.RM.GetString("ProfileName_LivingRoomKitchenGains");
            }
            else if (roomType == Other.RM.GetString("RoomTypeOptions_2BedAptLivingRoom"))
            {
                sheet[currentRow, 4] = Other.RM.GetString("ProfileName_2BedAptLivingRoomOcc");
                sheet[currentRow, 5] = Other.RM.GetString("ProfileName_LivingRoomGains");
            }
            else if (roomType == Other.RM.GetString("RoomTypeOptions_2BedAptKitchen"))
            {
                sheet[currentRow, 4] = Other.RM.GetString("ProfileName_2BedAptKitchenOcc");
                sheet[currentRow, 5] = Other.RM.GetString("ProfileName_KitchenGains");
            }
            else if (roomType == Other.RM.GetString("RoomTypeOptions_3BedAptLivingRoomKitchen"))
            {
                sheet[currentRow, 4] = Other.RM.GetString("ProfileName_3BedAptLivingKitchenOcc");
                sheet[currentRow, 5] = Other.RM.GetString("ProfileName_LivingRoomKitchenGains");
            }
            else if (roomType == Other.RM.GetString("RoomTypeOptions_3BedAptLivingRoom"))
            {
                sheet[currentRow, 4] = Other.RM.GetString("ProfileName_3BedAptLivingRoomOcc");
                sheet[currentRow, 5] = Other.RM.GetString("ProfileName_LivingRoomGains");
            }
            else if (roomType == Other.RM.GetString("RoomTypeOptions_3BedAptKitchen"))
            {
                sheet[currentRow, 4] = Other.RM.GetString("ProfileName_3BedAptKitchenOcc");
                sheet[currentRow, 5] = Other.RM.GetString("ProfileName_KitchenGains");
            }
            else if (roomType == Other.RM.GetString("RoomTypeOptions_DoubleBedroom"))
            {
                sheet[currentRow, 4] = Other.RM.GetString("ProfileName_DoubleBedroomOcc");
                sheet[currentRow, 5] = Other.RM.GetString("ProfileName_BedroomGains");
            }
            else if (roomType == Other.RM.GetString("RoomTypeOptions_SingleBedroom"))
            {
                sheet[currentRow, 4] = Other.RM.GetString("ProfileName_SingleBedroomOcc");
                sheet[currentRow, 5] = Other.RM.GetString("ProfileName_BedroomGains");
            }
            else if (roomType == Other.RM.GetString("RoomTypeOptions_HomeOffice"))
            {
                // The home office option appears in the dropdown only in 2026, but this mapping is
                // checked in every version.
                sheet[currentRow, 4] = Other.RM.GetString("ProfileName_HomeOfficeOcc");
                sheet[currentRow, 5] = Other.RM.GetString("ProfileName_HomeOfficeGains");
            }
            else if (roomType == Other.RM.GetString("RoomTypeOptions_Other"))
            {
                // For "Other" the profile cells are blanked. A blank is not a sheet name, so the
                // dropdown step below then selects the first profile listed.
                sheet[currentRow, 4] = "";
                sheet[currentRow, 5] = "";
            }

            // The list is reset between the two columns because each reads names from a different
            // sheet. Each dropdown keeps the preset name when that sheet lists it and otherwise
            // shows the sheet's first name.
            List<string> previousCreatedList = null;
            Worksheet readSheet = reoGridControl1.Worksheets[Other.RM.GetString("reoGridControl1_OccupancySheetName")];
            applyDropdownToCell(readSheet, ref sheet, currentRow, 4, ref previousCreatedList);

            previousCreatedList = null;
            readSheet = reoGridControl1.Worksheets[Other.RM.GetString("reoGridControl1_EquipmentSheetName")];
            applyDropdownToCell(readSheet, ref sheet, currentRow, 5, ref previousCreatedList);
        }

        //Applies a dropdown to a cell of the current sheet.
        private void applyDropdownToCell(Worksheet readSheet, ref Worksheet zonesSheet, int currentRow, int currentCol, ref List<String> previousCreatedList)
        {
            // The current value is captured before the dropdown body is assigned, so it can be put
            // back when still valid.
            string storedCellValue = null;
            if (zonesSheet[currentRow, currentCol] != null)
            {
                storedCellValue = zonesSheet[currentRow, currentCol].ToString();
            }

            //Creates the dropdown itself.
            int reanRow = 0;
            // The name list is built only when the caller passes null, reading column 0 of the
            // source sheet down to its first empty row; later calls with the same list reuse it.
            if (previousCreatedList == null)
            {
                previousCreatedList = new List<String>();
                while (readSheet[reanRow, 0] != null)
                {
                    previousCreatedList.Add(readSheet[reanRow, 0].ToString());
                    reanRow++;
                }
            }
            // Each cell gets its own dropdown object built from the shared names.
            var temp = MakeDropdown(previousCreatedList.ToArray());
            zonesSheet[currentRow, currentCol] = temp;

            //Checks to see if there is an existing pick that is already in the dict.
            if (storedCellValue != null && previousCreatedList.Contains(storedCellValue))
            {
                zonesSheet[currentRow, currentCol] = storedCellValue;
                return;
            }
            // Otherwise the first name is selected. An empty source sheet makes First throw, and
            // the exception reaches the callers' message boxes.
            zonesSheet[currentRow, currentCol] = previousCreatedList.First();
        }

        //Validates profiles on screen, needed to call when changing sheets.
        private void validateProfilesOnScreen(Worksheet readSheet, out List<string> createNameList)
        {
            // Walks the named rows of the given sheet and throws at the first hour cell that is
            // empty or breaks the rules, reporting the zero-based row and the column number.
            int currentRow = 0;
            String erroString = null;
            createNameList = new List<string>();
            while (readSheet[currentRow, 0] != null)
            {
                for (int i = 1; i <= 24; i++)
                {
                    // Thermostat rules apply whenever currentWorkSheetInt is 3, whatever sheet is
                    // passed in.
                    if (readSheet[currentRow, i] == null || (currentWorkSheetInt != 3 && !numericalValidation(readSheet[currentRow, i].ToString(), out erroString)) || (currentWorkSheetInt == 3 && !numericalValidationThermostat(readSheet[currentRow, i].ToString(), out erroString)))
                    {
                        throw new Exception(Other.RM.FmtStr("ReoGridControl1_Validation_LeaveSheetError", currentRow.ToString(), i.ToString()));
                    }
                }
                currentRow++;
            }
        }

        //Finds out what you're doing when editing a cell and does something.
        private string cellDataValidationAndSetting(ref Worksheet sheet, String newData, int cellRow, int cellCol)
        {
            // Returns null when the value was written as given, and a message otherwise. A
            // rejected value is not written, so the cell keeps its previous content. The rules
            // depend on currentWorkSheetInt, not on the sheet passed in.
            String k = null;
            switch (currentWorkSheetInt)
            {
                case 0:
                    // On the zones sheet "None" is allowed only in column 15; everything else must
                    // be a non-negative number.
                    if (cellCol == 15 && newData == "None")
                    {
                        sheet[cellRow, cellCol] = newData;
                    }
                    else if (numericalValidation(newData, out k))
                    {
                        sheet[cellRow, cellCol] = newData;
                    }
                    break;
                case 1:
                case 2:
                case 4:
                    if (cellCol == 0)
                    {
                        // A profile name is always written, renamed if it clashes, and the clash
                        // message is returned.
                        checkProfileNameDoesntAlreadyExist(ref newData, out k);
                        sheet[cellRow, cellCol] = newData;
                    }
                    else if (numericalValidation(newData, out k))
                    {
                        sheet[cellRow, cellCol] = newData;
                    }
                    break;
                case 3:
                    if (cellCol == 0)
                    {
                        checkProfileNameDoesntAlreadyExist(ref newData, out k);
                        sheet[cellRow, cellCol] = newData;
                    }
                    else if (numericalValidationThermostat(newData, out k))
                    {
                        sheet[cellRow, cellCol] = newData;
                    }
                    break;
                default:
                    // Index 5 (settings) or above throws; the callers turn that into a message.
                    throw new NotImplementedException("An unexpected sheet has been selected");
            }
            return k;
        }

        //Validates that the string can be converted to an double, and there are no issues.
        private bool numericalValidation(String value, out string returnedString)
        {
            // Parses with the current culture's number format. Zero passes and any negative fails:
            // "-1" gives the smaller-than-zero message and "abc" the not-a-number message.
            if (double.TryParse(value, out double newValue))
            {
                if (newValue < 0)
                {
                    returnedString = Other.RM.FmtStr("ReoGridControl1_Validation_SmallerThanZero", value);
                    return false;
                }
                else
                {
                    returnedString = null;
                    return true;
                }
            }

            returnedString = Other.RM.FmtStr("ReoGridControl1_Validation_NotANumber", value);
            return false;
        }

        //As above, but with thermostat (range -50-150)
        private bool numericalValidationThermostat(String value, out string returnedString)
        {
            if (double.TryParse(value, out double newValue))
            {
                // The bounds are inclusive: -50 and 150 pass, while 150.1 fails.
                if (newValue < -50 || newValue > 150)
                {
                    returnedString = Other.RM.FmtStr("ReoGridControl1_Validation_thermostatCheck", value);
                    return false;
                }
                else
                {
                    returnedString = null;
                    return true;
                }
            }

            returnedString = Other.RM.FmtStr("ReoGridControl1_Validation_NotANumber", value);
            return false;
        }

        //Validtes the profile name to not already exist, if so it return an error string.
        private void checkProfileNameDoesntAlreadyExist(ref string name, out String returnedProblemsString)
        {
            // Gathers the names in column 0 of sheets 1 to 4, each down to its first empty row, so
            // a name must be unique across all four profile sheets.
            List<string> createNameList = new List<string>();
            string validationProblems = null;
            for (int i = 1; i < 5; i++)
            {
                int num = 0;
                string concatString;
                while ((concatString = reoGridControl1.Worksheets[i][num, 0]?.ToString()) != null)
                {
                    createNameList.Add(concatString);
                    num++;
                }
            }
            bool loopMod = false;
            while (!loopMod)
            {
                // Appends "(1)" until no clash remains. With "Office" and "Office(1)" taken,
                // "Office" becomes "Office(1)(1)". Only the first clash produces the message.
                if (createNameList.Contains(name))
                {
                    if (validationProblems == null)
                    {
                        validationProblems = Other.RM.FmtStr("ReoGridControl1_Validation_ProNameExists", name);
                    }
                    name += "(1)";
                }
                else
                {
                    loopMod = true;
                }
            }
            returnedProblemsString = validationProblems;
        }

        //Takes in a cell and a resource string, if the action has been taken a certain time before it will show a message box with the cell content.
        private void autofillCheck(Cell cell, String resourceString)
        {
            // Shows at most one message per 1.5 seconds, timed from the last one shown or from
            // construction. The cell is set to 0 on every call, whether or not the message
            // appears.
            if ((DateTime.Now - storedTime).TotalSeconds > 1.5)
            {
                MessageBox.Show(Other.RM.GetString(resourceString), Other.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand);
                storedTime = DateTime.Now;
            }
            cell.Data = 0;
        }

        //Sets a double to a property that is involved in the zone sheet.
        private Boolean setZoneDouble(String cellValue, ZoneData zone, PropertySelect property, out string errorString)
        {
            // Any number double.TryParse accepts is stored, negatives included. Text that does not
            // parse returns false with a message naming the zone and leaves the property
            // unchanged.
            if (double.TryParse(cellValue, out double value))
            {
                switch (property)
                {
                    case PropertySelect.LightingLoad:
                        zone.LightingLoad = value;
                        break;
                    case PropertySelect.Infiltration:
                        zone.Infiltration = value;
                        break;
                    case PropertySelect.Ventilation:
                        // Write source value first then store it to storage.
                        zone.VentUnit = _ventUnit;
                        zone.Ventilation = Math.Round(value, 6);
                        zone.VentUnit = ZoneData.VentAirFlowUnit.ACH;
                        break;
                    case PropertySelect.PipeHeatLoss:
                        zone.PipeWorkHeatLoss = value;
                        break;
                    default:
                        throw new Exception("Unexpected property type selected");
                }
                errorString = null;
                return true;
            }

            errorString = Other.RM.FmtStr("ReoGridControl1_Validation_lateNumericalError", zone.ZoneName);
            return false;
        }

        //Loads a reogrid from a path
        public void loadReogrid(string filepath)
        {
            // Loads the file into the visible control without reading its values into the
            // dictionaries.
            reoGridControl1.Load(filepath, FileFormat.Excel2007);
        }

        // Handle the event when ls menu item is clicked
        private void lsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // The guard stops a second click from converting values that are already in l/s.
            if (_ventUnit == ZoneData.VentAirFlowUnit.LS)
            {
                return;
            }

            UpdateVentUnit(ZoneData.VentAirFlowUnit.LS, "l/s", ConvertToLS);
        }

        // Handle the event when ACH menu item is clicked
        private void aCHToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // The same guard means the ACH switch in readDataFromReoGridControl changes nothing
            // when the grid already shows ACH.
            if (_ventUnit == ZoneData.VentAirFlowUnit.ACH)
            {
                return;
            }

            UpdateVentUnit(ZoneData.VentAirFlowUnit.ACH, "ACH", ConvertToACH);
        }

        // Abstracted logic for updating the ventilation unit and reloading the zones
        private void UpdateVentUnit(ZoneData.VentAirFlowUnit newUnit, string displayText, Func<ZoneData, double, double> convertFunction)
        {
            // The state and labels change before the table is converted, and the heading reuses
            // the ventilation resource with the new unit text.
            _ventUnit = newUnit;
            tsVentUnit.Text = displayText;
            Worksheet zonesSheet = reoGridControl1.Worksheets[0];

            zonesSheet.ColumnHeaders[9].Text = Other.RM.FmtStr("reoGridControl1_ZonesSheet_Ventilation", displayText);

            UpdateVentInTable(zonesSheet, convertFunction);
        }

        // Abstracted logic for updating the table's ventilation column
        private void UpdateVentInTable(Worksheet sheet, Func<ZoneData, double, double> convertFunction)
        {
            ZoneData zone = null;
            int reanRow = 0;

            // Converts column 9 row by row down to the first empty GUID, using each zone's own
            // volume. Rows with unknown GUIDs are left as they are, and a non-numeric cell makes
            // double.Parse throw.
            while (sheet[reanRow, 0] != null)
            {
                if (MainTBD.ZoneDataDict.ContainsKey(sheet[reanRow, 0].ToString()))
                {
                    zone = MainTBD.ZoneDataDict[sheet[reanRow, 0].ToString()];
                    double oldVent = double.Parse(sheet[reanRow, 9].ToString());
                    // For example, 2 ACH in a 54 m³ zone becomes 2 × 54 × 1000 / 3600 = 30 l/s,
                    // and ConvertToACH turns 30 back into 30 / 54 × 3600 / 1000 = 2.
                    double newVent = convertFunction(zone, oldVent);
                    sheet[reanRow, 9] = newVent;
                }
                reanRow++;
            }

            // reanRow now equals the number of rows walked, so the format covers column J (index
            // 9) from row 1 to that row; 3 zones give "J1:J3".
            FormatColumn(sheet, reanRow);
        }

        // Conversion: ACH to l/s
        private double ConvertToLS(ZoneData zone, double vent)
        {
            // ACH * m3 / 3600 = m3/s
            return vent * zone.Volume * 1000 / 3600; // Convert from m3/s to l/s
        }

        // Conversion: l/s to ach
        private double ConvertToACH(ZoneData zone, double vent)
        {
            // l/s * 3600 / 1000 = m3/h
            return vent / zone.Volume * 3600 / 1000; // Convert from l/s to air changes per hour
        }

        // Format the column to ensure the output data is in two decimal places
        private void FormatColumn(Worksheet sheet, int lastRow)
        {
            // Changes only the display, to two decimals with thousands separators; the cell keeps
            // the full double, which setZoneDouble later rounds to six places.
            sheet.SetRangeDataFormat(
                $"J1:J{lastRow}", // Excel-style address for the target range
                CellDataFormatFlag.Number, // Specify the format type as number
                new NumberDataFormatter.NumberFormatArgs { DecimalPlaces = 2, UseSeparator = true } // Separator for one thousand
            );
        }

        /// <summary>
        /// Rebuilds the whole grid from MainTBD. The worksheet-changed handler is detached so that
        /// clearing and re-adding sheets does not run it. The sheets are then recreated and the
        /// profile sheets and zone rows filled. The version is written back into the freshly
        /// created settings sheet, since an empty B1 would make a later read fall back to 2017. The
        /// handler is attached again last.
        /// </summary>
        public void RefreshView()
        {
            //Ensure not to get multiple event handlers at the end of the reogrid control.
            reoGridControl1.CurrentWorksheetChanged -= _currentWorksheetChangedHandler;
            // Clearing removes every sheet, settings included, so any grid edits not yet read into
            // the dictionaries are lost.
            reoGridControl1.Worksheets.Clear();
            SetupReogridControlUI();

            int currentSheetRow = 0;

            // Occupancy
            Func<ProfileType, string> worksheetName = (type => Other.RM.GetString($"reoGridControl1_{type}SheetName"));
            // The type name selects the resource key: ProfileType.Occupancy gives
            // "reoGridControl1_OccupancySheetName", the same key SetupReogridControlUI used to
            // name that sheet.
            Worksheet currentSheet = reoGridControl1.Worksheets[worksheetName(ProfileType.Occupancy)];
            addProfilesToSheet(ref currentSheet, MainTBD.ProfilesDict.Where(kv => kv.Value.profileTypeField == ProfileType.Occupancy), ref currentSheetRow);

            // Equipment
            currentSheetRow = 0;
            // The row counter restarts at 0 for each profile sheet.
            currentSheet = reoGridControl1.Worksheets[worksheetName(ProfileType.Equipment)];
            addProfilesToSheet(ref currentSheet, MainTBD.ProfilesDict.Where(kv => kv.Value.profileTypeField == ProfileType.Equipment), ref currentSheetRow);

            // Thermostat
            currentSheetRow = 0;
            currentSheet = reoGridControl1.Worksheets[worksheetName(ProfileType.Thermostat)];
            addProfilesToSheet(ref currentSheet, MainTBD.ProfilesDict.Where(kv => kv.Value.profileTypeField == ProfileType.Thermostat), ref currentSheetRow);

            // Schedule
            currentSheetRow = 0;
            currentSheet = reoGridControl1.Worksheets[worksheetName(ProfileType.Schedule)];
            addProfilesToSheet(ref currentSheet, MainTBD.ProfilesDict.Where(kv => kv.Value.profileTypeField == ProfileType.Schedule), ref currentSheetRow);

            //Create the zones sheet.
            Worksheet sht = reoGridControl1.Worksheets[Other.RM.GetString("reoGridControl1_ZonesSheetName")];
            // One row per zone; the rows are filled in sorted order below.
            sht.RowCount = MainTBD.ZoneDataDict.Count;

            // Set preset room type array in the Zones sheet
            var roomOptions = new string[]
            {
                Other.RM.GetString("RoomTypeOptions_Studio"),
                Other.RM.GetString("RoomTypeOptions_1BedAptLivingRoomKitchen"),
                Other.RM.GetString("RoomTypeOptions_1BedAptLivingRoom"),
                Other.RM.GetString("RoomTypeOptions_1BedAptKitchen"),
                Other.RM.GetString("RoomTypeOptions_2BedAptLivingRoomKitchen"),
                Other.RM.GetString("RoomTypeOptions_2BedAptLivingRoom"),
                Other.RM.GetString("RoomTypeOptions_2BedAptKitchen"),
                Other.RM.GetString("RoomTypeOptions_3BedAptLivingRoomKitchen"),
                Other.RM.GetString("RoomTypeOptions_3BedAptLivingRoom"),
                Other.RM.GetString("RoomTypeOptions_3BedAptKitchen"),
                Other.RM.GetString("RoomTypeOptions_DoubleBedroom"),
                Other.RM.GetString("RoomTypeOptions_SingleBedroom"),
                Other.RM.GetString("RoomTypeOptions_Other")
            };

            // Add home office room option before "Other" only when in 2026
            if (TM59Config.Version == TM59Version.V2026)
            {
                // In 2026 the home office option goes before "Other". The array grows to 14
                // entries, "Other" moves from index 12 to 13, and index 12 takes the new option.
                Array.Resize(ref roomOptions, roomOptions.Length + 1);
                for (int i = roomOptions.Length - 1; i > 12; i--)
                {
                    roomOptions[i] = roomOptions[i - 1];
                }
                roomOptions[12] = Other.RM.GetString("RoomTypeOptions_HomeOffice");
            }

            // Create the dropdown for the schedule sheet segment.
            var scheduleOptions = MainTBD.ProfilesDict.Where(kv => kv.Value.profileTypeField == ProfileType.Schedule).Select(kv => kv.Value.profileName).ToArray();

            // Create the dropdown for the thermostat sheet segment.
            var thermostatOptions = MainTBD.ProfilesDict.Where(kv => kv.Value.profileTypeField == ProfileType.Thermostat).Select(kv => kv.Value.profileName).ToArray();

            // Create the dropdown for report criteria.
            var reportCriteria = new string[]
            {
                Other.RM.GetString("CriteriaOptions_NaturalVent"),
                Other.RM.GetString("CriteriaOptions_MechVent")
            };

            // Add mechanically cooled and communal criteria only when in 2026
            if (TM59Config.Version == TM59Version.V2026)
            {
                // 2026 extends the two criteria to four; readDataFromReoGridControl matches any of
                // the four.
                Array.Resize(ref reportCriteria, 4);
                reportCriteria[2] = Other.RM.GetString("CriteriaOptions_MechCooled");
                reportCriteria[3] = Other.RM.GetString("CriteriaOptions_Communal");
            }

            //Apply the dropdown fro zone data and convert data from the main tbd to the control.
            currentSheetRow = 0;

            // Loop all single Zone 
            foreach (var zone in MainTBD.ZoneDataDict.OrderBy(z => z.Value.ZoneName, new NaturalComparer()).Select((kvp, index) => new { Key = kvp.Key, Value = kvp.Value, Index = index }))
            {
                // Use Natural Sorting Order
                var z = zone.Value;
                // Zones are ordered by name with a natural comparer, so "Zone 2" comes before
                // "Zone 10", and a zone's position in that order is its row.
                var index = zone.Index;

                sht[index, 0] = zone.Key; // Add GUID for storage purposes
                // The GUID is the key that readDataFromReoGridControl and UpdateVentInTable use to
                // find the zone again.
                makeCellReadOnly(sht.Cells[index, 0]); // Prevent users from being able to edit the guid inside the reogrid
                sht[index, 1] = z.ZoneName; // Draw the zone name from the main tbd to its respective cell.
                makeCellReadOnly(sht.Cells[index, 1]);// It can be edited, but not from anywhere but the main tbd
                sht[index, 2] = Math.Round(z.FloorArea, 2).ToString();
                makeCellReadOnly(sht.Cells[index, 2]);

                // Roomtype, Occupancy, Equip.
                var roomTypeCell = MakeDropdown(roomOptions);
                // The dropdown body is assigned before the value, so the value shows as the
                // selected item.
                sht[index, 3] = roomTypeCell;
                // Room type (column 3) is written before columns 4 and 5, so any presets the
                // room-type handler fills in are then replaced by the zone's own profiles where it
                // has them.
                sht[index, 3] = z.GetRoomTypeString();
                if (z.OccupancyProfile != null)
                {
                    // Occupancy and equipment cells get no dropdown here; theirs come from the
                    // room-type handler or from leaving the occupancy or equipment sheet.
                    sht[index, 4] = z.OccupancyProfile.profileName;
                }
                if (z.EquipmentProfile != null)
                {
                    sht[index, 5] = z.EquipmentProfile.profileName;
                }


                //Lighting load and schedule.
                sht[index, 6] = z.LightingLoad;
                var lightingScheduleCell = MakeDropdown(scheduleOptions);
                sht[index, 7] = lightingScheduleCell;
                // A missing schedule or thermostat falls back to a named default, or to the first
                // schedule listed for ventilation.
                sht[index, 7] = z.LightingSchedule?.profileName ?? Other.RM.GetString("ProfileName_DefaultLightingSch");

                //Infiltration and ventilation.
                sht[index, 8] = z.Infiltration;
                sht[index, 9] = z.Ventilation;
                var ventScheduleCell = MakeDropdown(scheduleOptions);
                sht[index, 10] = ventScheduleCell;
                sht[index, 10] = z.VentSchedule?.profileName ?? scheduleOptions.First();

                //Thermostat
                var heatingCell = MakeDropdown(thermostatOptions);
                sht[index, 11] = heatingCell;
                sht[index, 11] = z.HeatingTheromstat?.profileName ?? Other.RM.GetString("ProfileName_NoHeating");
                var coolingCell = MakeDropdown(thermostatOptions);
                sht[index, 12] = coolingCell;
                sht[index, 12] = z.CoolingThermostat?.profileName ?? Other.RM.GetString("ProfileName_NoCooling");

                //Pipework heat loss.
                sht[index, 13] = z.PipeWorkHeatLoss;

                //Report criteria.
                var reportDropdownCell = MakeDropdown(reportCriteria);
                sht[index, 14] = reportDropdownCell;
                sht[index, 14] = z.ReportCriteriaToString ?? reportCriteria.First();

                //Wind speed / ceiling fan air speed.
                if (TM59Config.Version == TM59Version.V2017)
                {
                    // In 2017 a missing speed is set to 0.1 on the zone itself, not only in the
                    // grid.
                    if (!z.WindSpeed.HasValue)
                    {
                        z.WindSpeed = 0.1;
                    }
                    sht[index, 15] = z.WindSpeed;
                }
                else if (TM59Config.Version == TM59Version.V2026)
                {
                    // In 2026 a speed of exactly 0.1, or none, is shown as "None", which
                    // readDataFromReoGridControl turns back into null.
                    if (z.WindSpeed == 0.1 || !z.WindSpeed.HasValue)
                    {
                        sht[index, 15] = "None";
                    }
                    else
                    {
                        sht[index, 15] = z.WindSpeed;
                    }
                }
                else
                {
                    throw new NotImplementedException("Cannot handle TM59 version: " + TM59Config.Version.ToString());
                }
            }

            // Create filter for reogrid
            sht.CreateColumnFilter(0, 12, 0, AutoColumnFilterUI.DropdownButtonAndPanel);

            // Ensure that the settings sheet is saved when it is refreshed
            SetVersionInSettingsSheet(TM59Config.Version);

            //Reapply handler.
            reoGridControl1.CurrentWorksheetChanged += _currentWorksheetChangedHandler;
        }

        /// <summary>
        /// Disposes the designer components when disposing is true, then lets the base panel
        /// dispose.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
