// Stand-in for the ReoGrid spreadsheet control (unvell.ReoGrid): a workbook saved to and loaded
// from an Excel 2007 (.xlsx) file through NPOI: sheet names and hidden sheets, cell data (numbers,
// text, true/false), number formats, column widths and hidden columns.
using System;
using System.Collections.Generic;
using System.IO;
using NPOI.SS.UserModel;
using NPOI.XSSF.UserModel;

namespace unvell.ReoGrid
{
    /// <summary>
    /// Save copies each worksheet into an NPOI workbook, turning pixel widths into file units (70
    /// pixels gives 70*256/7 = 2560), writing bools, text and other convertible values as doubles,
    /// and sharing one cell style per number format. Load reads the sheets, using a formula's
    /// cached result, leaving other cell kinds null and converting non-default widths to pixels.
    /// </summary>
    internal static class ExcelFile
    {
        // Column widths: pixels here, 1/256 of a character (about 7 pixels) in the file.
        private const int PixelsPerChar = 7;

        public static void Save(IEnumerable<Worksheet> sheets, string path)
        {
            var book = new XSSFWorkbook();
            var styles = new Dictionary<string, ICellStyle>();
            foreach (var sheet in sheets)
            {
                var xs = book.CreateSheet(sheet.Name);
                if (!sheet.Visible) book.SetSheetHidden(book.GetSheetIndex(xs), true);
                foreach (var w in sheet.widths) xs.SetColumnWidth(w.Key, w.Value * 256 / PixelsPerChar);
                foreach (var c in sheet.hiddenColumns) xs.SetColumnHidden(c, true);
                foreach (var cell in sheet.cells.Values)
                {
                    if (cell.Data == null) continue;
                    var xc = (xs.GetRow(cell.Row) ?? xs.CreateRow(cell.Row)).CreateCell(cell.Column);
                    switch (cell.Data)
                    {
                        case bool b: xc.SetCellValue(b); break;
                        case string text: xc.SetCellValue(text); break;
                        case IConvertible number when !(number is char) && !(number is DateTime): xc.SetCellValue(number.ToDouble(null)); break;
                        default: xc.SetCellValue(cell.Data.ToString()); break;
                    }
                    if (cell.Format == null) continue;
                    var format = cell.Format.ExcelFormat;
                    if (!styles.TryGetValue(format, out var style))
                    {
                        styles[format] = style = book.CreateCellStyle();
                        style.DataFormat = book.CreateDataFormat().GetFormat(format);
                    }
                    xc.CellStyle = style;
                }
            }
            using (var file = File.Create(path)) book.Write(file);
        }

        public static List<Worksheet> Load(string path)
        {
            IWorkbook book;
            using (var file = File.OpenRead(path)) book = new XSSFWorkbook(file);
            var sheets = new List<Worksheet>();
            for (int i = 0; i < book.NumberOfSheets; i++)
            {
                var xs = book.GetSheetAt(i);
                var sheet = new Worksheet(xs.SheetName) { Visible = !book.IsSheetHidden(i) && !book.IsSheetVeryHidden(i) };
                int lastColumn = 0;
                foreach (IRow row in xs)
                    foreach (var xc in row)
                    {
                        var type = xc.CellType == CellType.Formula ? xc.CachedFormulaResultType : xc.CellType;
                        sheet[xc.RowIndex, xc.ColumnIndex] =
                            type == CellType.Numeric ? xc.NumericCellValue
                            : type == CellType.Boolean ? xc.BooleanCellValue
                            : type == CellType.String ? xc.StringCellValue
                            : (object)null;
                        lastColumn = Math.Max(lastColumn, xc.ColumnIndex);
                    }
                for (int c = 0; c <= Math.Max(lastColumn, sheet.ColumnCount - 1); c++)
                {
                    if (xs.IsColumnHidden(c)) sheet.hiddenColumns.Add(c);
                    if (xs.GetColumnWidth(c) != xs.DefaultColumnWidth * 256)
                        sheet.widths[c] = (int)Math.Round(xs.GetColumnWidth(c) * PixelsPerChar / 256);
                }
                sheets.Add(sheet);
            }
            return sheets;
        }
    }
}
