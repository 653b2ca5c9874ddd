// Stand-in for Microsoft Office's Excel interop assembly (Microsoft.Office.Interop.Excel), for
// APPRON's Excel export (src/appron/resultfrm.vb and src/APPRON70/Form_Result.cs). Excel itself
// cannot be had here. It holds just the members those callers use: it keeps what is written into
// each cell (values and formulas as given, number formats, alignment, fills, fonts as plain
// properties), and Workbook.SaveAs writes the first sheet to the named file as plain UTF-8 text,
// a line a row, cells separated by tabs, up to the last row and column that hold something.
// Excel's own work is not rebuilt: formulas are not computed, PasteSpecial copies the contents
// as given without shifting references, AutoFit does nothing.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;

namespace Microsoft.Office.Interop.Excel
{
    public enum XlHAlign { xlHAlignCenter = -4108, xlHAlignLeft = -4131 }
    public enum XlPasteType { xlPasteFormulas = -4123 }
    public enum XlPasteSpecialOperation { xlPasteSpecialOperationNone = -4142 }

    public class Application
    {
        internal readonly List<Workbook> books = new List<Workbook>();
        internal Range clip;    // the range that Range.Copy put on the clipboard
        public Application() { Workbooks = new Workbooks(this); }
        public Workbooks Workbooks { get; }
        public Workbook ActiveWorkbook => books.LastOrDefault();
        public bool Visible { get; set; }
        public bool DisplayAlerts { get; set; } = true;
        public string StandardFont { get; set; }
        public double StandardFontSize { get; set; }
        public int SheetsInNewWorkbook { get; set; } = 1;
        public void Quit() => books.Clear();
    }

    public class Workbooks
    {
        readonly Application app;
        internal Workbooks(Application app) { this.app = app; }
        public Workbook Add(object Template = null)
        {
            var book = new Workbook(app);
            app.books.Add(book);
            return book;
        }
        public void Close() => app.books.Clear();
    }

    public class Workbook
    {
        readonly Application app;
        internal Workbook(Application app)
        {
            this.app = app;
            for (int i = 0; i < app.SheetsInNewWorkbook; i++) Worksheets.list.Add(new Worksheet(app));
        }
        public Sheets Worksheets { get; } = new Sheets();
        public object ActiveSheet => Worksheets[1];

        // Writes the first sheet as tab-separated text; each cell shows what was written into it.
        public void SaveAs(object Filename)
        {
            var text = new Dictionary<(int, int), string>();
            foreach (var cell in Worksheets.list[0].cells)
                if (cell.Value.TryGetValue("Value", out var v) && Convert.ToString(v, CultureInfo.InvariantCulture) is string t && t != "")
                    text[cell.Key] = t;
            int rows = text.Keys.Select(k => k.Item1).DefaultIfEmpty().Max(), cols = text.Keys.Select(k => k.Item2).DefaultIfEmpty().Max();
            File.WriteAllLines((string)Filename, Enumerable.Range(1, rows).Select(r => string.Join("\t",
                Enumerable.Range(1, cols).Select(c => text.TryGetValue((r, c), out var t) ? t : ""))));
        }

        public void Close(object SaveChanges = null, object Filename = null, object RouteWorkbook = null) => app.books.Remove(this);
    }

    public class Sheets
    {
        internal readonly List<Worksheet> list = new List<Worksheet>();
        public object this[object Index] => list[Convert.ToInt32(Index) - 1];
    }

    public class Worksheet
    {
        internal readonly Application app;
        // What each cell holds, by (row, column): "Value" and the formats set on it.
        internal readonly Dictionary<(int, int), Dictionary<string, object>> cells = new Dictionary<(int, int), Dictionary<string, object>>();
        // Formats set on whole rows, whole columns or the whole sheet, by their bounds.
        internal readonly Dictionary<(int, int, int, int), Dictionary<string, object>> formats = new Dictionary<(int, int, int, int), Dictionary<string, object>>();
        internal Worksheet(Application app) { this.app = app; }
        public Range Cells => new Range(this, 1, 1, 0, 0, 'S');
        public Range Rows => new Range(this, 1, 1, 0, 0, 'R');
        public Range Columns => new Range(this, 1, 1, 0, 0, 'C');
        // Range[cell1, cell2] is served by the indexer of Range, which spans two ranges given to it.
        public Range Range => Cells;
    }

    // A cell, a rectangle of cells, or whole rows or columns (a bound of 0 runs to the sheet's end).
    public class Range
    {
        readonly Worksheet sheet;
        readonly int r1, c1, r2, c2;
        readonly char kind;     // 'S' the sheet's cells, 'R' its rows, 'C' its columns, ' ' other
        internal Range(Worksheet sheet, int r1, int c1, int r2, int c2, char kind = ' ')
        {
            this.sheet = sheet; this.r1 = r1; this.c1 = c1; this.r2 = r2; this.c2 = c2; this.kind = kind;
        }

        // Rows[n] is row n, Columns[n] column n.
        public dynamic this[object Index]
        {
            get
            {
                int n = Convert.ToInt32(Index);
                return kind == 'C' ? new Range(sheet, 1, n, 0, n) : new Range(sheet, n, 1, n, 0);
            }
        }

        // Cells[row, column] is a cell counted from this range's corner; given two ranges, the
        // rectangle that spans them. Setting it sets the cell's value.
        public dynamic this[object RowIndex, object ColumnIndex]
        {
            get => At(RowIndex, ColumnIndex);
            set => At(RowIndex, ColumnIndex).Value = value;
        }

        Range At(object RowIndex, object ColumnIndex)
        {
            if (RowIndex is Range a && ColumnIndex is Range b)
                return new Range(sheet, Math.Min(a.r1, b.r1), Math.Min(a.c1, b.c1), Math.Max(a.r2, b.r2), Math.Max(a.c2, b.c2));
            int r = r1 + Convert.ToInt32(RowIndex) - 1, c = c1 + Convert.ToInt32(ColumnIndex) - 1;
            return new Range(sheet, r, c, r, c);
        }

        // What the first cell holds under name; formats set on whole rows or columns are not looked up.
        object Get(string name) =>
            r2 > 0 && c2 > 0 && sheet.cells.TryGetValue((r1, c1), out var p) && p.TryGetValue(name, out var v) ? v : null;

        internal void Set(string name, object value)
        {
            if (r2 == 0 || c2 == 0)
            {
                if (!sheet.formats.TryGetValue((r1, c1, r2, c2), out var f)) sheet.formats[(r1, c1, r2, c2)] = f = new Dictionary<string, object>();
                f[name] = value;
                return;
            }
            for (int r = r1; r <= r2; r++)
                for (int c = c1; c <= c2; c++)
                {
                    if (!sheet.cells.TryGetValue((r, c), out var p)) sheet.cells[(r, c)] = p = new Dictionary<string, object>();
                    p[name] = value;
                }
        }

        // A formula is kept as the text given, under Value, as Excel shows it in the formula bar.
        public object Value { get => Get("Value"); set => Set("Value", value); }
        public object FormulaR1C1 { get => Get("Value"); set => Set("Value", value); }
        public object NumberFormatLocal { get => Get("NumberFormatLocal"); set => Set("NumberFormatLocal", value); }
        public object HorizontalAlignment { get => Get("HorizontalAlignment"); set => Set("HorizontalAlignment", value); }
        public object ColumnWidth { get => Get("ColumnWidth"); set => Set("ColumnWidth", value); }
        public Interior Interior => new Interior(this, Get);
        public Font Font => new Font(this, Get);

        // "$C$5", or "C5" when both arguments are false; a rectangle gives "$A$1:$B$2".
        public string Address(bool RowAbsolute = true, bool ColumnAbsolute = true)
        {
            string Cell(int r, int c)
            {
                string col = "";
                for (; c > 0; c = (c - 1) / 26) col = (char)('A' + (c - 1) % 26) + col;
                return (ColumnAbsolute ? "$" : "") + col + (RowAbsolute ? "$" : "") + r;
            }
            return r1 == r2 && c1 == c2 ? Cell(r1, c1) : Cell(r1, c1) + ":" + Cell(r2, c2);
        }

        public object Select() => true;
        public object AutoFit() => true;
        public object Copy() { sheet.app.clip = this; return true; }

        // Fills this range with the copied cells' contents, repeated over it, as given.
        public object PasteSpecial(XlPasteType Paste, XlPasteSpecialOperation Operation)
        {
            Range src = sheet.app.clip;
            for (int r = r1; r <= r2; r++)
                for (int c = c1; c <= c2; c++)
                    new Range(sheet, r, c, r, c).Value =
                        src.sheet.cells.TryGetValue((src.r1 + (r - r1) % (src.r2 - src.r1 + 1), src.c1 + (c - c1) % (src.c2 - src.c1 + 1)), out var p)
                        && p.TryGetValue("Value", out var v) ? v : null;
            return true;
        }
    }

    public class Interior
    {
        readonly Range range; readonly Func<string, object> get;
        internal Interior(Range range, Func<string, object> get) { this.range = range; this.get = get; }
        public object Color { get => get("Interior.Color"); set => range.Set("Interior.Color", value); }
        public object ColorIndex { get => get("Interior.ColorIndex"); set => range.Set("Interior.ColorIndex", value); }
    }

    public class Font
    {
        readonly Range range; readonly Func<string, object> get;
        internal Font(Range range, Func<string, object> get) { this.range = range; this.get = get; }
        public object Name { get => get("Font.Name"); set => range.Set("Font.Name", value); }
    }
}
