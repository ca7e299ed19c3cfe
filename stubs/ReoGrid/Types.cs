// Stand-in for the ReoGrid spreadsheet control (unvell.ReoGrid): the small types the wizard names,
// event arguments, the drop-down cell body, the filter, number format and file format choices.
using System;
using System.Collections.Generic;
using System.Linq;

namespace unvell.ReoGrid
{
    /// <summary>A rectangle of cells, zero-based, ends included.</summary>
    public struct RangePosition
    {
        public RangePosition(int row, int col, int rows, int cols)
        {
            Row = row; Col = col; EndRow = row + rows - 1; EndCol = col + cols - 1;
        }

        public int Row { get; }
        public int Col { get; }
        public int EndRow { get; }
        public int EndCol { get; }

        /// <summary>"B2" or "A1:C4" in spreadsheet notation.</summary>
        internal static RangePosition Parse(string address)
        {
            var ends = address.Split(':').Select(ParseCell).ToArray();
            var last = ends[ends.Length - 1];
            return new RangePosition(ends[0].row, ends[0].col, last.row - ends[0].row + 1, last.col - ends[0].col + 1);
        }

        internal static (int row, int col) ParseCell(string cell)
        {
            int col = 0, i = 0;
            for (; i < cell.Length && char.IsLetter(cell[i]); i++)
                col = col * 26 + char.ToUpperInvariant(cell[i]) - 'A' + 1;
            return (int.Parse(cell.Substring(i)) - 1, col - 1);
        }

        internal static string ColumnName(int col) =>
            (col >= 26 ? ColumnName(col / 26 - 1) : "") + (char)('A' + col % 26);
    }

    public class ReferenceCellStyle
    {
        private readonly Cell cell;
        private System.Drawing.Color textColor;

        internal ReferenceCellStyle(Cell cell) { this.cell = cell; }

        public System.Drawing.Color TextColor
        {
            get => textColor;
            set { textColor = value; cell.Changed(); }
        }
    }

    public class ColumnHeader
    {
        private readonly Worksheet sheet;
        private string text;

        internal ColumnHeader(Worksheet sheet, int index) { this.sheet = sheet; Index = index; }

        internal int Index { get; }

        /// <summary>The header's caption; the column's letters until one is set.</summary>
        public string Text
        {
            get => text ?? RangePosition.ColumnName(Index);
            set { text = value; sheet.Changed(); }
        }
    }
}

namespace unvell.ReoGrid.CellTypes
{
    /// <summary>What a cell shows and edits its data with, in place of plain text.</summary>
    public interface ICellBody { }

    public class DropdownListCell : ICellBody
    {
        public DropdownListCell(params object[] candidates)
        {
            Items = new List<object>(candidates);
        }

        public List<object> Items { get; }

        public bool PullDownOnClick { get; set; } = true;
    }
}

namespace unvell.ReoGrid.Events
{
    public class CellEventArgs : EventArgs
    {
        public CellEventArgs(Cell cell) { Cell = cell; }

        public Cell Cell { get; }
    }

    public class CellAfterEditEventArgs : CellEventArgs
    {
        public CellAfterEditEventArgs(Cell cell) : base(cell) { }

        /// <summary>The data the edit gives the cell; a handler may change it.</summary>
        public object NewData { get; set; }
    }

    public class BeforeRangeOperationEventArgs : EventArgs
    {
        public BeforeRangeOperationEventArgs(RangePosition range) { Range = range; }

        public RangePosition Range { get; }

        public bool IsCancelled { get; set; }
    }

    public class BeforeCopyOrMoveRangeEventArgs : EventArgs
    {
        public bool IsCancelled { get; set; }
    }
}

namespace unvell.ReoGrid.Data
{
    public enum AutoColumnFilterUI { DropdownButtonAndPanel }
}

namespace unvell.ReoGrid.DataFormat
{
    public enum CellDataFormatFlag { Number }

    public class NumberDataFormatter
    {
        public class NumberFormatArgs
        {
            public int DecimalPlaces { get; set; } = 2;
            public bool UseSeparator { get; set; }

            /// <summary>The .NET format string, and below the spreadsheet one, of these settings.</summary>
            internal string NetFormat => (UseSeparator ? "N" : "F") + DecimalPlaces;
            internal string ExcelFormat => (UseSeparator ? "#,##0" : "0") + (DecimalPlaces > 0 ? "." + new string('0', DecimalPlaces) : "");
        }
    }
}

namespace unvell.ReoGrid.IO
{
    public enum FileFormat { Excel2007 }
}
