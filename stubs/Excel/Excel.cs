// Stand-in for the Excel automation library (Microsoft.Office.Interop.Excel), which drives Excel through
// COM and can't be had here. It holds only the members the suite calls: Application.Workbooks.Open(path),
// Workbook.Worksheets(n), Worksheet.Activate and Cells(row, column).Value, Close and Quit. A workbook is an
// .xlsx file read with ClosedXML; a cell's Value is its number, text, date or boolean (null when empty).
using System;
using ClosedXML.Excel;

namespace Microsoft.Office.Interop.Excel
{
    public class Application
    {
        public Application() { Workbooks = new Workbooks(); }
        public Workbooks Workbooks { get; private set; }
        public void Quit() { Workbooks.CloseAll(); }
    }

    public class Workbooks
    {
        private readonly System.Collections.Generic.List<Workbook> mBooks = new System.Collections.Generic.List<Workbook>();
        public Workbook Open(string Filename)
        {
            var book = new Workbook(new XLWorkbook(Filename));
            mBooks.Add(book);
            return book;
        }
        public int Count { get { return mBooks.Count; } }
        internal void CloseAll() { foreach (var b in mBooks.ToArray()) b.Close(); mBooks.Clear(); }
    }

    public class Workbook
    {
        private XLWorkbook mBook;
        internal Workbook(XLWorkbook book) { mBook = book; Worksheets = new Sheets(this); }
        internal XLWorkbook Book { get { return mBook; } }
        public Sheets Worksheets { get; private set; }
        public void Close() { if (mBook != null) { mBook.Dispose(); mBook = null; } }
    }

    public class Sheets
    {
        private readonly Workbook mParent;
        internal Sheets(Workbook parent) { mParent = parent; }
        /// <summary>By position (1 = first) or by name.</summary>
        public Worksheet this[object Index]
        {
            get
            {
                var s = Index as string;
                return new Worksheet(s != null ? mParent.Book.Worksheet(s) : mParent.Book.Worksheet(Convert.ToInt32(Index)));
            }
        }
        public int Count { get { return mParent.Book.Worksheets.Count; } }
    }

    public class Worksheet
    {
        private readonly IXLWorksheet mSheet;
        internal Worksheet(IXLWorksheet sheet) { mSheet = sheet; Cells = new Range(this, null); }
        internal IXLWorksheet Sheet { get { return mSheet; } }
        public string Name { get { return mSheet.Name; } }
        public void Activate() { mSheet.SetTabActive(); }
        public Range Cells { get; private set; }
    }

    public class Range
    {
        private readonly Worksheet mSheet;
        private readonly IXLCell mCell;
        internal Range(Worksheet sheet, IXLCell cell) { mSheet = sheet; mCell = cell; }
        /// <summary>Cells(row, column): the cell at that row and column (1-based).</summary>
        public Range this[object RowIndex, object ColumnIndex]
        {
            get { return new Range(mSheet, mSheet.Sheet.Cell(Convert.ToInt32(RowIndex), Convert.ToInt32(ColumnIndex))); }
        }
        public object Value
        {
            get
            {
                if (mCell == null || mCell.Value.IsBlank) return null;
                var v = mCell.Value;
                if (v.IsNumber) return v.GetNumber();
                if (v.IsText) return v.GetText();
                if (v.IsBoolean) return v.GetBoolean();
                if (v.IsDateTime) return v.GetDateTime();
                if (v.IsTimeSpan) return v.GetTimeSpan();
                return v.ToString();
            }
        }
    }
}
