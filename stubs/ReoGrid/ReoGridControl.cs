// Stand-in for the ReoGrid spreadsheet control (unvell.ReoGrid): a workbook of worksheets, the
// current one shown in a DataGridView with a strip of sheet tabs below. The grid turns a user's
// edit, drop-down pick, paste (Ctrl+V) and move (dragging a selected range by one of its cells)
// into the worksheet's events; clicking a filtered column's header lists its values to show or hide.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using unvell.ReoGrid.CellTypes;
using unvell.ReoGrid.IO;

namespace unvell.ReoGrid
{
    public class ReoGridControl : UserControl
    {
        private readonly SheetGrid grid;
        private readonly ToolStrip tabs = new ToolStrip { Dock = DockStyle.Bottom, GripStyle = ToolStripGripStyle.Hidden };
        private Worksheet current;
        private bool sheetTabVisible = true;

        public ReoGridControl()
        {
            grid = new SheetGrid { Dock = DockStyle.Fill };
            Controls.Add(grid);
            Controls.Add(tabs);
            Worksheets = new WorksheetCollection(this);
            AddWorksheet(CreateWorksheet("Sheet1"));
        }

        public event EventHandler CurrentWorksheetChanged;

        public WorksheetCollection Worksheets { get; }

        public Worksheet CurrentWorksheet
        {
            get => current;
            set
            {
                if (current == value) return;
                current = value;
                grid.ShowSheet(current);
                SheetsChanged();
                CurrentWorksheetChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        /// <summary>
        /// The three header menus are only stored in this stub and are never shown; ReoGrid opens
        /// them on a right click of the column headers, the lead header or the row headers.
        /// </summary>
        public ContextMenuStrip ColumnHeaderContextMenuStrip { get; set; }
        public ContextMenuStrip LeadHeaderContextMenuStrip { get; set; }
        public ContextMenuStrip RowHeaderContextMenuStrip { get; set; }

        public ContextMenuStrip SheetTabContextMenuStrip
        {
            get => tabs.ContextMenuStrip;
            set => tabs.ContextMenuStrip = value;
        }

        /// <summary>
        /// These four settings are only stored and read back in this stub; in ReoGrid,
        /// SheetTabNewButtonVisible and SheetTabWidth change how the sheet tab bar looks.
        /// </summary>
        public string Script { get; set; }
        public bool SheetTabNewButtonVisible { get; set; }
        public int SheetTabWidth { get; set; }
        public bool ShowScrollEndSpacing { get; set; }

        public bool SheetTabVisible
        {
            get => sheetTabVisible;
            set { sheetTabVisible = value; tabs.Visible = value; }
        }

        public Worksheet CreateWorksheet(string name) => new Worksheet(name);

        public void AddWorksheet(Worksheet sheet) => InsertWorksheet(Worksheets.Count, sheet);

        /// <summary>Adds a sheet at an index; the first sheet of an empty workbook becomes the current one.</summary>
        public void InsertWorksheet(int index, Worksheet sheet)
        {
            sheet.Control = this;
            Worksheets.list.Insert(index, sheet);
            if (current == null) CurrentWorksheet = sheet;
            else SheetsChanged();
        }

        public Worksheet CopyWorksheet(int index, int insertIndex, string name)
        {
            var copy = Worksheets[index].Copy(name);
            InsertWorksheet(insertIndex, copy);
            return copy;
        }

        /// <summary>
        /// The format argument is ignored in this stub, and every save goes through the same
        /// writer; ReoGrid writes the file in the format that argument names.
        /// </summary>
        public void Save(string path, FileFormat format) => ExcelFile.Save(Worksheets, path);

        /// <summary>Replaces the workbook's sheets by those of the file.</summary>
        public void Load(string path, FileFormat format)
        {
            // The format argument is ignored here as well; ReoGrid reads the file by the format
            // passed in.
            var sheets = ExcelFile.Load(path);
            Worksheets.Clear();
            sheets.ForEach(AddWorksheet);
        }

        internal void SheetsChanged()
        {
            tabs.Items.Clear();
            foreach (var sheet in Worksheets.Where(s => s.Visible))
            {
                var tab = new ToolStripButton(sheet.Name) { Checked = sheet == current };
                tab.Click += (o, e) => CurrentWorksheet = sheet;
                tabs.Items.Add(tab);
            }
        }

        internal void SheetChanged(Worksheet sheet)
        {
            if (sheet == current) grid.ShowSheet(sheet);
        }

        internal void CellChanged(Cell cell)
        {
            if (cell.Worksheet == current) grid.ShowCell(cell);
        }

        internal void Cleared()
        {
            current = null;
            grid.ShowSheet(null);
            SheetsChanged();
        }
    }

    public class WorksheetCollection : IEnumerable<Worksheet>
    {
        private readonly ReoGridControl control;
        internal readonly List<Worksheet> list = new List<Worksheet>();

        internal WorksheetCollection(ReoGridControl control) { this.control = control; }

        public Worksheet this[int index] => list[index];

        /// <summary>The sheet of that name, or null.</summary>
        public Worksheet this[string name] => list.FirstOrDefault(s => s.Name == name);

        public int Count => list.Count;

        public void Clear()
        {
            list.ForEach(s => s.Control = null);
            list.Clear();
            control.Cleared();
        }

        public IEnumerator<Worksheet> GetEnumerator() => list.GetEnumerator();

        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    /// <summary>The grid that shows the current worksheet (in virtual mode: values come from the sheet).</summary>
    internal sealed class SheetGrid : DataGridView
    {
        private Worksheet sheet;
        private MouseEventArgs pressed;
        private (int row, int col) dragFrom;

        public SheetGrid()
        {
            VirtualMode = true;
            AllowUserToAddRows = false;
            AllowUserToDeleteRows = false;
            AllowUserToResizeRows = false;
            SelectionMode = DataGridViewSelectionMode.CellSelect;
        }

        public void ShowSheet(Worksheet s)
        {
            EndEdit();
            sheet = s;
            Rows.Clear();
            Columns.Clear();
            if (s == null || s.ColumnCount == 0) return;
            ColumnCount = s.ColumnCount;
            foreach (DataGridViewColumn column in Columns)
            {
                column.SortMode = DataGridViewColumnSortMode.NotSortable;
                column.HeaderText = s.ColumnHeaders[column.Index].Text + (s.IsFiltered(column.Index) ? " \u25BE" : "");
                column.Width = s.widths.TryGetValue(column.Index, out var width) ? width : Worksheet.DefaultColumnWidth;
                column.Visible = !s.hiddenColumns.Contains(column.Index);
            }
            RowCount = s.RowCount;
            foreach (var cell in s.cells.Values) ShowCell(cell);
            if (s.filter == null) return;
            CurrentCell = null;
            for (int r = 0; r < RowCount; r++) Rows[r].Visible = s.RowShown(r);
        }

        /// <summary>Redraws a cell, first giving it a drop-down if its body is a new drop-down list.</summary>
        public void ShowCell(Cell cell)
        {
            if (cell.Row >= RowCount || cell.Column >= ColumnCount) return;
            if (cell.Body is DropdownListCell list && this[cell.Column, cell.Row].Tag != list)
            {
                var combo = new DataGridViewComboBoxCell { Tag = list };
                combo.Items.AddRange(list.Items.ToArray());
                var cells = Rows[cell.Row].Cells;
                cells[cell.Column] = combo;
                // Mono's setter inserts the new cell before the old one instead of replacing it.
                if (cells.Count > ColumnCount) cells.RemoveAt(cell.Column + 1);
            }
            InvalidateCell(cell.Column, cell.Row);
        }

        private Cell CellAt(int row, int col) => sheet != null && sheet.cells.TryGetValue((row, col), out var cell) ? cell : null;

        protected override void OnCellValueNeeded(DataGridViewCellValueEventArgs e)
        {
            base.OnCellValueNeeded(e);
            e.Value = CellAt(e.RowIndex, e.ColumnIndex)?.DisplayText;
        }

        protected override void OnCellValuePushed(DataGridViewCellValueEventArgs e)
        {
            base.OnCellValuePushed(e);
            sheet.UserEdit(e.RowIndex, e.ColumnIndex, e.Value);
        }

        protected override void OnCellFormatting(DataGridViewCellFormattingEventArgs e)
        {
            base.OnCellFormatting(e);
            var cell = CellAt(e.RowIndex, e.ColumnIndex);
            if (cell != null && !cell.Style.TextColor.IsEmpty) e.CellStyle.ForeColor = cell.Style.TextColor;
        }

        protected override void OnCellBeginEdit(DataGridViewCellCancelEventArgs e)
        {
            base.OnCellBeginEdit(e);
            if (CellAt(e.RowIndex, e.ColumnIndex)?.IsReadOnly == true) e.Cancel = true;
        }

        // A user's drop-down pick counts at once, not when the cell is left.
        protected override void OnEditingControlShowing(DataGridViewEditingControlShowingEventArgs e)
        {
            base.OnEditingControlShowing(e);
            if (!(e.Control is ComboBox combo)) return;
            combo.SelectionChangeCommitted -= Picked;
            combo.SelectionChangeCommitted += Picked;
        }

        private void Picked(object sender, EventArgs e) => EndEdit();

        // Under Mono a drop-down's first edit makes the binding context, whose change ends the
        // edit at once and pushes an empty value; the grid is never bound, so that change is skipped.
        protected override void OnBindingContextChanged(EventArgs e)
        {
            if (!IsCurrentCellInEditMode) base.OnBindingContextChanged(e);
        }

        // A value that is not among a drop-down's items is still shown as it is.
        protected override void OnDataError(bool displayErrorDialogIfNoHandler, DataGridViewDataErrorEventArgs e) => e.ThrowException = false;

        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            if (keyData == (Keys.Control | Keys.V) && sheet != null && !IsCurrentCellInEditMode && Clipboard.ContainsText())
            {
                Paste(Clipboard.GetText());
                return true;
            }
            return base.ProcessCmdKey(ref msg, keyData);
        }

        /// <summary>Pastes tab-separated lines over the selection, widened to the lines' size within the sheet.</summary>
        private void Paste(string text)
        {
            var lines = text.Split(new[] { "\r\n", "\n" }, StringSplitOptions.None).ToList();
            if (lines.Count > 1 && lines[lines.Count - 1] == "") lines.RemoveAt(lines.Count - 1);
            var values = lines.Select(l => l.Split('\t')).ToArray();
            if (!(Selection() is RangePosition sel)) return;
            int endRow = Math.Min(Math.Max(sel.EndRow, sel.Row + values.Length - 1), RowCount - 1);
            int endCol = Math.Min(Math.Max(sel.EndCol, sel.Col + values.Max(v => v.Length) - 1), ColumnCount - 1);
            sheet.UserPaste(new RangePosition(sel.Row, sel.Col, endRow - sel.Row + 1, endCol - sel.Col + 1), values);
        }

        private RangePosition? Selection()
        {
            var selected = SelectedCells.Cast<DataGridViewCell>().ToList();
            if (selected.Count == 0 && CurrentCell != null) selected.Add(CurrentCell);
            if (selected.Count == 0) return null;
            int row = selected.Min(c => c.RowIndex), col = selected.Min(c => c.ColumnIndex);
            return new RangePosition(row, col, selected.Max(c => c.RowIndex) - row + 1, selected.Max(c => c.ColumnIndex) - col + 1);
        }

        // Pressing on a selected cell starts a move of the selection; released on the same cell, it is a plain click.
        protected override void OnMouseDown(MouseEventArgs e)
        {
            var hit = HitTest(e.X, e.Y);
            if (e.Button == MouseButtons.Left && ModifierKeys == Keys.None && hit.Type == DataGridViewHitTestType.Cell
                && !IsCurrentCellInEditMode && this[hit.ColumnIndex, hit.RowIndex].Selected)
            {
                pressed = e;
                dragFrom = (hit.RowIndex, hit.ColumnIndex);
                return;
            }
            base.OnMouseDown(e);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            if (pressed != null)
            {
                var down = pressed;
                pressed = null;
                var hit = HitTest(e.X, e.Y);
                if (hit.Type == DataGridViewHitTestType.Cell && (hit.RowIndex, hit.ColumnIndex) != dragFrom && Selection() is RangePosition sel)
                {
                    int toRow = sel.Row + hit.RowIndex - dragFrom.row, toCol = sel.Col + hit.ColumnIndex - dragFrom.col;
                    if (toRow >= 0 && toCol >= 0 && toRow + sel.EndRow - sel.Row < RowCount && toCol + sel.EndCol - sel.Col < ColumnCount)
                        sheet.UserMove(sel, toRow, toCol);
                    return;
                }
                base.OnMouseDown(down);
            }
            base.OnMouseUp(e);
        }

        protected override void OnColumnHeaderMouseClick(DataGridViewCellMouseEventArgs e)
        {
            base.OnColumnHeaderMouseClick(e);
            if (sheet == null || !sheet.IsFiltered(e.ColumnIndex)) return;
            var s = sheet;
            var menu = new ContextMenuStrip();
            foreach (var text in s.ColumnTexts(e.ColumnIndex))
            {
                var item = new ToolStripMenuItem(text == "" ? "(blank)" : text) { CheckOnClick = true, Checked = s.FilterShows(e.ColumnIndex, text) };
                item.CheckedChanged += (o, a) => s.SetFilterShows(e.ColumnIndex, text, item.Checked);
                menu.Items.Add(item);
            }
            menu.Show(Cursor.Position);
        }
    }
}
