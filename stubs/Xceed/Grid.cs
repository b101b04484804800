// Stand-in for the Xceed grid control library, which can't be had here. It holds only the types and
// members the suite calls, as real WinForms controls: a GridControl shows its columns and data rows in
// a DataGridView, lets a user select and edit cells, and raises the events the forms handle. The
// licence key is a plain property: no key is made or checked here.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Xceed.Grid.Collections;

namespace Xceed.UI
{
    public enum UIStyle { System, WindowsXP }
}

namespace Xceed.Grid
{
    public static class Licenser { public static string LicenseKey { get; set; } }

    public enum HorizontalAlignment { Left, Center, Right }
    public enum VerticalAlignment { Top, Center, Bottom }
    public enum AutoHeightMode { None, AllContent, WordWrap }

    public class ValueChangingEventArgs : EventArgs
    {
        public ValueChangingEventArgs(object newValue) { NewValue = newValue; }
        public object NewValue { get; set; }
        public bool Cancel { get; set; }
    }

    public class Column
    {
        public Column(string fieldName, Type dataType) { FieldName = fieldName; DataType = dataType; Title = fieldName; }
        public string FieldName { get; private set; }
        public Type DataType { get; private set; }
        public string Title { get { return mTitle; } set { mTitle = value; Refresh(); } }
        public int Width { get { return mWidth; } set { mWidth = value; Refresh(); } }
        public bool ReadOnly { get { return mReadOnly; } set { mReadOnly = value; Refresh(); } }
        public bool Visible { get { return mVisible; } set { mVisible = value; Refresh(); } }
        internal GridControl Grid;
        string mTitle; int mWidth = 100; bool mReadOnly; bool mVisible = true;
        void Refresh() { if (Grid != null) Grid.RefreshView(); }
    }

    /// <summary>A part of the grid that a user clicks: a row or a cell.</summary>
    public abstract class VisualGridElement
    {
        public object Tag { get; set; }
        public event EventHandler Click;
        internal void OnClick() { Click?.Invoke(this, EventArgs.Empty); }
    }

    public class Cell : VisualGridElement
    {
        internal Cell(CellRow row, Column column) { ParentRow = row; ParentColumn = column; }
        public CellRow ParentRow { get; private set; }
        public Column ParentColumn { get; private set; }
        public HorizontalAlignment HorizontalAlignment { get; set; }
        public VerticalAlignment VerticalAlignment { get; set; }
        public event EventHandler ValueChanged;
        public event EventHandler<ValueChangingEventArgs> ValueChanging;
        public event EventHandler EditEntered;
        public object Value
        {
            get { return mValue; }
            set
            {
                if (Equals(mValue, value)) return;
                var e = new ValueChangingEventArgs(value);
                ValueChanging?.Invoke(this, e);
                if (e.Cancel) return;
                mValue = e.NewValue;
                ValueChanged?.Invoke(this, EventArgs.Empty);
                if (ParentRow.ParentGrid != null) ParentRow.ParentGrid.RefreshCell(this);
            }
        }
        object mValue;
        public string GetTextToPaint() { return mValue == null || mValue == DBNull.Value ? "" : Convert.ToString(mValue); }
        internal void OnEditEntered() { EditEntered?.Invoke(this, EventArgs.Empty); }
    }

    public class CellList : IEnumerable<Cell>
    {
        readonly CellRow mRow;
        readonly List<Cell> mCells = new List<Cell>();
        internal CellList(CellRow row) { mRow = row; }
        internal Cell Get(Column c)
        {
            foreach (var x in mCells) if (x.ParentColumn == c) return x;
            var cell = new Cell(mRow, c); mCells.Add(cell); return cell;
        }
        public Cell this[string fieldName] { get { return Get(mRow.ParentGrid.Columns[fieldName]); } }
        public Cell this[int index] { get { return Get(mRow.ParentGrid.Columns[index]); } }
        public int Count { get { return mRow.ParentGrid.Columns.Count; } }
        public IEnumerator<Cell> GetEnumerator() { foreach (Column c in mRow.ParentGrid.Columns) yield return Get(c); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public abstract class Row : VisualGridElement
    {
        public GridControl ParentGrid { get; internal set; }
        public int Height { get; set; } = 20;
        public bool Visible { get; set; } = true;
    }

    public class CellRow : Row
    {
        public CellRow() { Cells = new CellList(this); }
        public CellList Cells { get; private set; }
        /// <summary>
        /// BeginEdit has an empty body in this stub, so it puts the row in no edit state; in Xceed
        /// Grid, BeginEdit places the row in edit mode until EndEdit or CancelEdit.
        /// </summary>
        public void BeginEdit() { }
        /// <summary>The row joins the grid: shown, and its grid's current row taken from the view (the first row after a fill).</summary>
        public void EndEdit() { if (ParentGrid != null) { ParentGrid.RefreshView(); ParentGrid.View_CurrentCellChanged(null, EventArgs.Empty); } }
    }

    public class DataRow : CellRow
    {
        public Font Font { get; set; }
        public Color ForeColor { get; set; }
        public bool CanBeSelected { get; set; } = true;
        public bool IsSelected { get { return ParentGrid != null && ParentGrid.SelectedRows.Contains(this); } }
    }

    public class ColumnManagerRow : CellRow
    {
        public AutoHeightMode AutoHeightMode { get; set; }
        public bool CanBeCurrent { get; set; }
        public HorizontalAlignment HorizontalAlignment { get; set; }
        public VerticalAlignment VerticalAlignment { get; set; }
        public bool WordWrap { get; set; }
    }

    /// <summary>Colours and alignment of one part of the grid.</summary>
    public class VisualGridElementStyle
    {
        public Color BackColor { get; set; } = Color.Empty;
        public Color ForeColor { get; set; } = Color.Empty;
        public HorizontalAlignment HorizontalAlignment { get; set; }
    }

    public class StyleSheet
    {
        public VisualGridElementStyle Grid { get; } = new VisualGridElementStyle();
        public VisualGridElementStyle ColumnManagerRow { get; } = new VisualGridElementStyle();
        public VisualGridElementStyle FixedFooter { get; } = new VisualGridElementStyle();
    }

    public class RowSelectorPane { public bool Visible { get; set; } = true; }

    public class DataRowList : IEnumerable<DataRow>
    {
        readonly GridControl mGrid;
        readonly List<DataRow> mRows = new List<DataRow>();
        internal DataRowList(GridControl grid) { mGrid = grid; }
        /// <summary>
        /// AddNew puts the new row into the list and the view at once in this stub. In Xceed Grid,
        /// a row from AddNew joins the grid only when EndEdit is called on it.
        /// </summary>
        public DataRow AddNew() { var r = new DataRow { ParentGrid = mGrid }; mRows.Add(r); mGrid.RefreshView(); return r; }
        public void Clear() { mRows.Clear(); mGrid.RefreshView(); }
        public void RemoveAt(int index) { mRows.RemoveAt(index); mGrid.RefreshView(); }
        public void Remove(DataRow row) { mRows.Remove(row); mGrid.RefreshView(); }
        public int Count { get { return mRows.Count; } }
        public int IndexOf(DataRow row) { return mRows.IndexOf(row); }
        public DataRow this[int index] { get { return mRows[index]; } }
        public IEnumerator<DataRow> GetEnumerator() { return mRows.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class RowList : List<Row>
    {
        internal GridControl Grid;
        /// <summary>A fixed row added to a grid belongs to it, so its cells follow the grid's columns.</summary>
        public new void Add(Row row) { row.ParentGrid = Grid; base.Add(row); }
    }

    /// <summary>
    /// The grid: columns, fixed header rows and data rows shown in a DataGridView that a user can select
    /// and edit; edits write back into the cells.
    /// </summary>
    public class GridControl : UserControl, ISupportInitialize
    {
        readonly DataGridView mView = new DataGridView();
        bool mFilling;

        public GridControl()
        {
            Columns = new ColumnList(this);
            DataRows = new DataRowList(this);
            FixedHeaderRows.Grid = this;
            mView.Dock = DockStyle.Fill;
            mView.AllowUserToAddRows = false;
            mView.AllowUserToDeleteRows = false;
            mView.CellValueChanged += View_CellValueChanged;
            mView.CellBeginEdit += (s, e) => { if (!mFilling) CurrentCell?.OnEditEntered(); };
            mView.CurrentCellChanged += View_CurrentCellChanged;
            mView.CellClick += View_CellClick;
            Controls.Add(mView);
        }

        public void BeginInit() { }
        public void EndInit() { RefreshView(); }
        public ColumnList Columns { get; private set; }
        public DataRowList DataRows { get; private set; }
        public RowList FixedHeaderRows { get; } = new RowList();
        public List<DataRow> SelectedRows { get; } = new List<DataRow>();
        public DataRow DataRowTemplate { get; } = new DataRow();
        public RowSelectorPane RowSelectorPane { get; } = new RowSelectorPane();
        public Xceed.UI.UIStyle UIStyle { get; set; }
        public bool ReadOnly { get { return mView.ReadOnly; } set { mView.ReadOnly = value; } }
        public SelectionMode SelectionMode { get; set; } = SelectionMode.One;
        public Color SelectionBackColor { get { return mView.DefaultCellStyle.SelectionBackColor; } set { mView.DefaultCellStyle.SelectionBackColor = value; } }
        public Color SelectionForeColor { get { return mView.DefaultCellStyle.SelectionForeColor; } set { mView.DefaultCellStyle.SelectionForeColor = value; } }
        public Color InactiveSelectionBackColor { get; set; }
        public Color InactiveSelectionForeColor { get; set; }

        public Row CurrentRow { get; private set; }
        public Column CurrentColumn { get; private set; }
        public Cell CurrentCell { get; private set; }
        public event EventHandler CurrentRowChanged;
        public event EventHandler CurrentColumnChanged;
        public event EventHandler CurrentCellChanged;

        /// <summary>The colours of a style sheet (or a theme) on the grid, its header and its footer.</summary>
        public void ApplyStyleSheet(StyleSheet sheet)
        {
            if (!sheet.Grid.BackColor.IsEmpty) { mView.BackgroundColor = sheet.Grid.BackColor; mView.DefaultCellStyle.BackColor = sheet.Grid.BackColor; }
            if (!sheet.Grid.ForeColor.IsEmpty) mView.DefaultCellStyle.ForeColor = sheet.Grid.ForeColor;
            mView.EnableHeadersVisualStyles = false;
            if (!sheet.ColumnManagerRow.BackColor.IsEmpty) mView.ColumnHeadersDefaultCellStyle.BackColor = sheet.ColumnManagerRow.BackColor;
            if (!sheet.ColumnManagerRow.ForeColor.IsEmpty) mView.ColumnHeadersDefaultCellStyle.ForeColor = sheet.ColumnManagerRow.ForeColor;
            mView.ColumnHeadersDefaultCellStyle.Alignment = Align(sheet.ColumnManagerRow.HorizontalAlignment);
            if (!sheet.FixedFooter.BackColor.IsEmpty) mView.RowHeadersDefaultCellStyle.BackColor = sheet.FixedFooter.BackColor;
            if (!sheet.FixedFooter.ForeColor.IsEmpty) mView.RowHeadersDefaultCellStyle.ForeColor = sheet.FixedFooter.ForeColor;
        }

        /// <summary>The shown view, for the colours a style sheet put on it.</summary>
        public DataGridView View { get { return mView; } }

        static DataGridViewContentAlignment Align(HorizontalAlignment a)
        {
            return a == HorizontalAlignment.Center ? DataGridViewContentAlignment.MiddleCenter
                 : a == HorizontalAlignment.Right ? DataGridViewContentAlignment.MiddleRight : DataGridViewContentAlignment.MiddleLeft;
        }

        internal void RefreshView()
        {
            mFilling = true;
            try
            {
                mView.RowHeadersVisible = RowSelectorPane.Visible;
                if (mView.Columns.Count != Columns.Count)
                {
                    mView.Rows.Clear();
                    mView.Columns.Clear();
                    foreach (Column c in Columns) mView.Columns.Add(c.FieldName, c.Title);
                }
                for (int i = 0; i < Columns.Count; i++)
                {
                    var c = Columns[i]; var v = mView.Columns[i];
                    v.HeaderText = c.Title; v.Width = Math.Max(c.Width, 5); v.ReadOnly = c.ReadOnly; v.Visible = c.Visible;
                }
                while (mView.Rows.Count > DataRows.Count) mView.Rows.RemoveAt(mView.Rows.Count - 1);
                while (mView.Rows.Count < DataRows.Count) mView.Rows.Add();
                for (int r = 0; r < DataRows.Count; r++)
                {
                    for (int i = 0; i < Columns.Count; i++) mView.Rows[r].Cells[i].Value = DataRows[r].Cells[i].Value;
                    if (!DataRows[r].ForeColor.IsEmpty) mView.Rows[r].DefaultCellStyle.ForeColor = DataRows[r].ForeColor;
                    if (DataRows[r].Font != null) mView.Rows[r].DefaultCellStyle.Font = DataRows[r].Font;
                }
            }
            finally { mFilling = false; }
        }

        internal void RefreshCell(Cell cell)
        {
            int r = DataRows.IndexOf(cell.ParentRow as DataRow), c = Columns.IndexOf(cell.ParentColumn);
            if (r < 0 || c < 0 || r >= mView.Rows.Count || c >= mView.Columns.Count) return;
            mFilling = true;
            try { mView.Rows[r].Cells[c].Value = cell.Value; } finally { mFilling = false; }
        }

        void View_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            if (mFilling || e.RowIndex < 0 || e.ColumnIndex < 0 || e.RowIndex >= DataRows.Count) return;
            DataRows[e.RowIndex].Cells[e.ColumnIndex].Value = mView.Rows[e.RowIndex].Cells[e.ColumnIndex].Value;
        }

        void View_CellClick(object sender, DataGridViewCellEventArgs e)
        {
            if (e.RowIndex < 0 || e.RowIndex >= DataRows.Count || e.ColumnIndex < 0 || e.ColumnIndex >= Columns.Count) return;
            DataRows[e.RowIndex].Cells[e.ColumnIndex].OnClick();
            DataRows[e.RowIndex].OnClick();
        }

        internal void View_CurrentCellChanged(object sender, EventArgs e)
        {
            // A cell being left gives no current cell for a moment: the grid keeps its current row.
            if (mFilling || mView.CurrentCell == null) return;
            var vc = mView.CurrentCell;
            Row row = vc != null && vc.RowIndex < DataRows.Count ? DataRows[vc.RowIndex] : null;
            Column col = vc != null && vc.ColumnIndex < Columns.Count ? Columns[vc.ColumnIndex] : null;
            Cell cell = row != null && col != null ? ((DataRow)row).Cells.Get(col) : null;
            if (row is DataRow d) { SelectedRows.Clear(); SelectedRows.Add(d); }
            if (row != CurrentRow) { CurrentRow = row; CurrentRowChanged?.Invoke(this, EventArgs.Empty); }
            if (col != CurrentColumn) { CurrentColumn = col; CurrentColumnChanged?.Invoke(this, EventArgs.Empty); }
            if (cell != CurrentCell) { CurrentCell = cell; CurrentCellChanged?.Invoke(this, EventArgs.Empty); }
        }
    }

    public class GroupByRow : Row { }

    namespace UIStyle.WindowsXP
    {
        /// <summary>
        /// A style sheet whose colours come from a theme assembly: its embedded resource
        /// "&lt;themeName&gt;.style" holds lines "Part.Property=colour" (Part: Grid, ColumnManagerRow,
        /// FixedFooter; Property: BackColor, ForeColor).
        /// </summary>
        public class WindowsXPTheme : StyleSheet
        {
            public WindowsXPTheme(string themeName, Assembly resourceAssembly)
            {
                ThemeName = themeName;
                using (var s = resourceAssembly.GetManifestResourceStream(themeName + ".style"))
                using (var r = new StreamReader(s))
                {
                    string line;
                    while ((line = r.ReadLine()) != null)
                    {
                        var kv = line.Split('=');
                        if (kv.Length != 2) continue;
                        var key = kv[0].Trim().Split('.');
                        var part = key[0] == "Grid" ? Grid : key[0] == "ColumnManagerRow" ? ColumnManagerRow : FixedFooter;
                        var color = ColorTranslator.FromHtml(kv[1].Trim());
                        if (key[1] == "BackColor") part.BackColor = color; else part.ForeColor = color;
                    }
                }
            }
            public string ThemeName { get; private set; }
        }
    }
}

namespace Xceed.Grid.Collections
{
    public class ColumnList : IEnumerable<Column>
    {
        readonly GridControl mGrid;
        readonly List<Column> mColumns = new List<Column>();
        internal ColumnList(GridControl grid) { mGrid = grid; }
        public void Add(Column column) { column.Grid = mGrid; mColumns.Add(column); mGrid.RefreshView(); }
        public int Count { get { return mColumns.Count; } }
        public int IndexOf(Column column) { return mColumns.IndexOf(column); }
        public Column this[int index] { get { return mColumns[index]; } }
        public Column this[string fieldName]
        {
            get
            {
                foreach (var c in mColumns) if (string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase)) return c;
                return null;
            }
        }
        public IEnumerator<Column> GetEnumerator() { return mColumns.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }
}

namespace Xceed.Editors { }
namespace Xceed.Utils { }
namespace Xceed.Grid.Printing { }
