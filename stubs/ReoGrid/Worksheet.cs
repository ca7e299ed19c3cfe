// Stand-in for the ReoGrid spreadsheet control (unvell.ReoGrid): a worksheet of cells, its column
// headers, widths, hidden columns and column filter, and the events a user's edit, paste or move
// of cells raises (the control's grid, in ReoGridControl.cs, turns the user's actions into these);
// a change of a cell's data, by the user or by code, raises CellDataChanged.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using unvell.ReoGrid.CellTypes;
using unvell.ReoGrid.Data;
using unvell.ReoGrid.DataFormat;
using unvell.ReoGrid.Events;

namespace unvell.ReoGrid
{
    public class Worksheet
    {
        internal const int DefaultColumnWidth = 70;

        internal readonly Dictionary<(int row, int col), Cell> cells = new Dictionary<(int row, int col), Cell>();
        private readonly Dictionary<int, ColumnHeader> headers = new Dictionary<int, ColumnHeader>();
        internal readonly Dictionary<int, int> widths = new Dictionary<int, int>();
        internal readonly HashSet<int> hiddenColumns = new HashSet<int>();
        /// <summary>The filtered columns; Row is the count of title rows the filter leaves alone.</summary>
        internal RangePosition? filter;
        private readonly Dictionary<int, HashSet<string>> filteredOut = new Dictionary<int, HashSet<string>>();
        private string name;
        private bool visible = true;
        private int rowCount = 200, columnCount = 100;
        internal ReoGridControl Control;

        internal Worksheet(string name)
        {
            this.name = name;
            Cells = new CellCollection(this);
            ColumnHeaders = new ColumnHeaderCollection(this);
        }

        public event EventHandler<CellAfterEditEventArgs> AfterCellEdit;
        public event EventHandler<CellEventArgs> CellDataChanged;
        public event EventHandler<BeforeRangeOperationEventArgs> BeforePaste;
        public event EventHandler<BeforeCopyOrMoveRangeEventArgs> BeforeRangeMove;

        public string Name
        {
            get => name;
            set { name = value; Control?.SheetsChanged(); }
        }

        /// <summary>Whether the sheet has a tab; a hidden sheet is still saved.</summary>
        public bool Visible
        {
            get => visible;
            set { visible = value; Control?.SheetsChanged(); }
        }

        public bool UseAutoFillSerial { get; set; } = true;

        public int RowCount
        {
            get => rowCount;
            set { rowCount = value; Changed(); }
        }

        public int ColumnCount
        {
            get => columnCount;
            set { columnCount = value; Changed(); }
        }

        public CellCollection Cells { get; }

        public ColumnHeaderCollection ColumnHeaders { get; }

        /// <summary>The cell's data (null where empty); a cell body set here becomes the cell's body.</summary>
        public object this[int row, int col]
        {
            get => cells.TryGetValue((row, col), out var cell) ? cell.Data : null;
            set
            {
                var cell = Cells[row, col];
                if (value is ICellBody body) cell.Body = body;
                else cell.Data = value;
            }
        }

        public object this[string address]
        {
            get { var (row, col) = RangePosition.ParseCell(address); return this[row, col]; }
            set { var (row, col) = RangePosition.ParseCell(address); this[row, col] = value; }
        }

        public void HideColumns(int column, int count)
        {
            for (int c = column; c < column + count; c++) hiddenColumns.Add(c);
            Changed();
        }

        public void SetColumnsWidth(int column, int count, int width)
        {
            for (int c = column; c < column + count; c++) widths[c] = width;
            Changed();
        }

        public void SetRangeDataFormat(string address, CellDataFormatFlag flag, object dataFormatArgs)
        {
            var range = RangePosition.Parse(address);
            for (int r = range.Row; r <= range.EndRow; r++)
                for (int c = range.Col; c <= range.EndCol; c++)
                    Cells[r, c].Format = (NumberDataFormatter.NumberFormatArgs)dataFormatArgs;
        }

        /// <summary>Lets the user hide rows by the values of the columns from startColumn to endColumn.</summary>
        public void CreateColumnFilter(int startColumn, int endColumn, int titleRows, AutoColumnFilterUI ui)
        {
            filter = new RangePosition(titleRows, startColumn, 1, endColumn - startColumn + 1);
            filteredOut.Clear();
            Changed();
        }

        internal bool IsFiltered(int col) => filter is RangePosition f && col >= f.Col && col <= f.EndCol;

        internal string TextAt(int row, int col) => cells.TryGetValue((row, col), out var cell) ? cell.DisplayText : "";

        /// <summary>The distinct texts of a filtered column, below the title rows.</summary>
        internal IEnumerable<string> ColumnTexts(int col) =>
            Enumerable.Range(filter.Value.Row, Math.Max(0, rowCount - filter.Value.Row)).Select(r => TextAt(r, col)).Distinct();

        internal bool FilterShows(int col, string text) => !(filteredOut.TryGetValue(col, out var hidden) && hidden.Contains(text));

        internal void SetFilterShows(int col, string text, bool shows)
        {
            if (!filteredOut.TryGetValue(col, out var hidden)) filteredOut[col] = hidden = new HashSet<string>();
            if (shows) hidden.Remove(text);
            else hidden.Add(text);
            Changed();
        }

        internal bool RowShown(int row) => filter == null || row < filter.Value.Row || filteredOut.All(f => !f.Value.Contains(TextAt(row, f.Key)));

        internal void Changed() => Control?.SheetChanged(this);

        /// <summary>A user's edit: a drop-down pick sets the data; typed text goes through AfterCellEdit first.</summary>
        internal void UserEdit(int row, int col, object newData)
        {
            var cell = Cells[row, col];
            if (!(cell.Body is DropdownListCell))
            {
                var e = new CellAfterEditEventArgs(cell) { NewData = newData };
                AfterCellEdit?.Invoke(this, e);
                newData = e.NewData;
            }
            cell.Data = newData;
        }

        /// <summary>A user's paste of rows of values into a range, unless a BeforePaste handler cancels it.</summary>
        internal void UserPaste(RangePosition range, string[][] values)
        {
            var e = new BeforeRangeOperationEventArgs(range);
            BeforePaste?.Invoke(this, e);
            if (e.IsCancelled) return;
            for (int r = 0; r < values.Length && range.Row + r <= range.EndRow; r++)
                for (int c = 0; c < values[r].Length && range.Col + c <= range.EndCol; c++)
                {
                    var cell = Cells[range.Row + r, range.Col + c];
                    if (!cell.IsReadOnly) cell.Data = values[r][c];
                }
        }

        /// <summary>A user's move of a range's data to start at another cell, unless a BeforeRangeMove handler cancels it.</summary>
        internal void UserMove(RangePosition from, int toRow, int toCol)
        {
            var e = new BeforeCopyOrMoveRangeEventArgs();
            BeforeRangeMove?.Invoke(this, e);
            if (e.IsCancelled) return;
            var moved = new List<(int row, int col, object data)>();
            for (int r = from.Row; r <= from.EndRow; r++)
                for (int c = from.Col; c <= from.EndCol; c++)
                {
                    moved.Add((r - from.Row + toRow, c - from.Col + toCol, this[r, c]));
                    Cells[r, c].Data = null;
                }
            foreach (var m in moved) Cells[m.row, m.col].Data = m.data;
        }

        internal void DataChanged(Cell cell) => CellDataChanged?.Invoke(this, new CellEventArgs(cell));

        internal Worksheet Copy(string copyName)
        {
            var copy = new Worksheet(copyName) { rowCount = rowCount, columnCount = columnCount, UseAutoFillSerial = UseAutoFillSerial };
            foreach (var cell in cells.Values) copy.cells[(cell.Row, cell.Column)] = cell.Copy(copy);
            foreach (var h in headers) copy.ColumnHeaders[h.Key].Text = h.Value.Text;
            foreach (var w in widths) copy.widths[w.Key] = w.Value;
            copy.hiddenColumns.UnionWith(hiddenColumns);
            return copy;
        }

        public class CellCollection
        {
            private readonly Worksheet sheet;

            internal CellCollection(Worksheet sheet) { this.sheet = sheet; }

            /// <summary>The cell at a place, made (and the sheet grown to hold it) on first use.</summary>
            public Cell this[int row, int col]
            {
                get
                {
                    if (sheet.cells.TryGetValue((row, col), out var cell)) return cell;
                    sheet.cells[(row, col)] = cell = new Cell(sheet, row, col);
                    if (row >= sheet.rowCount) sheet.RowCount = row + 1;
                    if (col >= sheet.columnCount) sheet.ColumnCount = col + 1;
                    return cell;
                }
            }

            public Cell this[string address]
            {
                get { var (row, col) = RangePosition.ParseCell(address); return this[row, col]; }
            }
        }

        public class ColumnHeaderCollection
        {
            private readonly Worksheet sheet;

            internal ColumnHeaderCollection(Worksheet sheet) { this.sheet = sheet; }

            public ColumnHeader this[int index] =>
                sheet.headers.TryGetValue(index, out var header) ? header : sheet.headers[index] = new ColumnHeader(sheet, index);
        }
    }

    public class Cell
    {
        private object data;
        private bool readOnly;
        private ICellBody body;
        private NumberDataFormatter.NumberFormatArgs format;

        internal Cell(Worksheet sheet, int row, int column)
        {
            Worksheet = sheet;
            Row = row;
            Column = column;
            Style = new ReferenceCellStyle(this);
        }

        public Worksheet Worksheet { get; }
        public int Row { get; }
        public int Column { get; }

        /// <summary>The cell's data; a change of it raises the sheet's CellDataChanged.</summary>
        public object Data
        {
            get => data;
            set
            {
                var old = data;
                data = value;
                Changed();
                if (!Equals(old, value)) Worksheet.DataChanged(this);
            }
        }

        public bool IsReadOnly
        {
            get => readOnly;
            set { readOnly = value; Changed(); }
        }

        /// <summary>False where the cell's column is hidden or its row is filtered out.</summary>
        public bool IsVisible => !Worksheet.hiddenColumns.Contains(Column) && Worksheet.RowShown(Row);

        public ReferenceCellStyle Style { get; }

        public ICellBody Body
        {
            get => body;
            internal set { body = value; Changed(); }
        }

        internal NumberDataFormatter.NumberFormatArgs Format
        {
            get => format;
            set { format = value; Changed(); }
        }

        /// <summary>The data as shown: numbers in the cell's number format, if it has one.</summary>
        public string DisplayText =>
            format != null && data != null && double.TryParse(Convert.ToString(data), out var number)
                ? number.ToString(format.NetFormat, CultureInfo.CurrentCulture)
                : Convert.ToString(data);

        internal void Changed() => Worksheet.Control?.CellChanged(this);

        internal Cell Copy(Worksheet sheet)
        {
            var copy = new Cell(sheet, Row, Column) { data = data, readOnly = readOnly, body = body, format = format };
            copy.Style.TextColor = Style.TextColor;
            return copy;
        }
    }
}
