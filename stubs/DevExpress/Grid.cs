// Stand-in for the DevExpress XtraGrid namespaces (grid control, grid and banded views, columns, summaries) and
// XtraPrinting's export options, written on Windows Forms: the grid shows its DataSource through its main view
// in a DataGridView; the view filters (find panel), sorts, styles rows, sums the footer, prints, exports to .xls
// with NPOI and saves/restores its column layout as XML.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraPrinting;

namespace DevExpress.XtraPrinting
{
    public class XlsExportOptions
    {
        public bool ShowGridLines { get; set; }
        public string SheetName { get; set; } = "Sheet";
    }
}

namespace DevExpress.XtraGrid
{
    public class GridSummaryItem
    {
        public GridSummaryItem() { }
        public GridSummaryItem(SummaryItemType summaryType, string fieldName, string displayFormat)
        {
            SummaryType = summaryType; FieldName = fieldName; DisplayFormat = displayFormat;
        }
        public SummaryItemType SummaryType { get; set; }
        public string FieldName { get; set; } = "";
        public string DisplayFormat { get; set; } = "";
        public object Tag { get; set; }

        // The summary over the given values, as its DisplayFormat shows it.
        public string Compute(IEnumerable<object> values)
        {
            var list = values.Where(v => v != null && !(v is DBNull)).ToList();
            object result;
            switch (SummaryType)
            {
                case SummaryItemType.Count: result = values.Count(); break; // the rows, empty values too
                case SummaryItemType.Sum: result = list.Sum(v => Convert.ToDecimal(v)); break;
                case SummaryItemType.Average: result = list.Count == 0 ? 0m : list.Average(v => Convert.ToDecimal(v)); break;
                case SummaryItemType.Min: result = list.Count == 0 ? null : list.Min(); break;
                case SummaryItemType.Max: result = list.Count == 0 ? null : list.Max(); break;
                // Custom and None summaries give empty text in this stub. DevExpress computes a
                // Custom summary through the view's CustomSummaryCalculate event, which this stub
                // does not have.
                default: return "";
            }
            return string.Format(string.IsNullOrEmpty(DisplayFormat) ? "{0}" : DisplayFormat, result);
        }
    }

    public class GridColumnSummaryItem : GridSummaryItem
    {
        public GridColumnSummaryItem() { }
        public GridColumnSummaryItem(SummaryItemType summaryType) { SummaryType = summaryType; }
        public GridColumnSummaryItem(SummaryItemType summaryType, string fieldName, string displayFormat) : base(summaryType, fieldName, displayFormat) { }
    }

    public class GridGroupSummaryItem : GridSummaryItem
    {
        public GridGroupSummaryItem() { }
        public GridGroupSummaryItem(SummaryItemType summaryType, string fieldName, GridColumn showInGroupColumnFooter, string displayFormat)
            : base(summaryType, fieldName, displayFormat) { ShowInGroupColumnFooter = showInGroupColumnFooter; }
        /// <summary>
        /// This stub stores the column but never uses it: every group summary is written into the
        /// group header line. DevExpress shows such a summary in the group footer, under the given
        /// column.
        /// </summary>
        public GridColumn ShowInGroupColumnFooter { get; set; }
    }

    public class GridControl : UserControl, ISupportInitialize
    {
        public const int InvalidRowHandle = int.MinValue;
        internal readonly DataGridView Grid;
        internal readonly Panel FindPanel;
        internal readonly TextBox FindBox;
        internal readonly Label Footer;
        object dataSource;
        BaseView mainView;

        public GridControl()
        {
            Grid = new DataGridView
            {
                Dock = DockStyle.Fill, VirtualMode = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false,
                SelectionMode = DataGridViewSelectionMode.FullRowSelect, RowHeadersWidth = 24, BackgroundColor = SystemColors.Window
            };
            FindBox = new TextBox { Dock = DockStyle.Fill };
            FindPanel = new Panel { Dock = DockStyle.Top, Height = 26, Visible = false, Padding = new Padding(4) };
            FindPanel.Controls.Add(FindBox);
            FindPanel.Controls.Add(new Label { Text = "Buscar:", Dock = DockStyle.Left, Width = 50, TextAlign = ContentAlignment.MiddleLeft });
            Footer = new Label { Dock = DockStyle.Bottom, Height = 20, Visible = false, TextAlign = ContentAlignment.MiddleLeft, BorderStyle = BorderStyle.FixedSingle };
            Controls.Add(Grid);
            Controls.Add(FindPanel);
            Controls.Add(Footer);
            Grid.Click += (s, e) => OnClick(e);
            Grid.DoubleClick += (s, e) => OnDoubleClick(e);
            FindBox.TextChanged += (s, e) => (mainView as ColumnView)?.ApplyFindFilter(FindBox.Text);
        }

        /// <summary>
        /// This stub stores the value and nothing reads it. DevExpress hands the menu manager to
        /// the grid's editors for their context menus.
        /// </summary>
        public object MenuManager { get; set; }
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public List<BaseView> ViewCollection { get; } = new List<BaseView>();

        public object DataSource
        {
            get => dataSource;
            set { dataSource = value; mainView?.OnDataSourceChanged(); }
        }

        public BaseView MainView
        {
            get => mainView;
            set
            {
                mainView?.Detach();
                mainView = value;
                if (value != null)
                {
                    if (!ViewCollection.Contains(value)) ViewCollection.Add(value);
                    value.Attach(this);
                }
            }
        }

        public void RefreshDataSource() => mainView?.RefreshData();

        public void ExportToXls(string filePath) => ExportToXls(filePath, new XlsExportOptions());
        public void ExportToXls(string filePath, XlsExportOptions options) => (mainView as ColumnView)?.ExportToXls(filePath, options);

        public void BeginInit() { }
        public void EndInit() { mainView?.Attach(this); }
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public class OptionsColumn
    {
        public bool AllowEdit { get; set; } = true;
        public bool ReadOnly { get; set; }
    }

    public class GridColumnSummaryItemCollection : List<GridColumnSummaryItem>
    {
        readonly GridColumn column;
        internal GridColumnSummaryItemCollection(GridColumn column) { this.column = column; }
        public new void Add(GridColumnSummaryItem item) { if (string.IsNullOrEmpty(item.FieldName)) item.FieldName = column.FieldName; base.Add(item); }
        public void AddRange(GridColumnSummaryItem[] items) { foreach (var i in items) Add(i); }
        public void AddRange(GridSummaryItem[] items) { foreach (var i in items) Add((GridColumnSummaryItem)i); }
    }

    public class GridColumn : Component
    {
        int visibleIndex = -1;
        ColumnSortOrder sortOrder;
        string caption;
        public GridColumn() { Summary = new GridColumnSummaryItemCollection(this); }
        public ColumnView View { get; internal set; }
        public string Name { get; set; } = "";
        public string FieldName { get; set; } = "";
        RepositoryItem columnEdit;
        public string Caption { get => string.IsNullOrEmpty(caption) ? FieldName : caption; set { caption = value; View?.OnColumnsChanged(); } }
        public RepositoryItem ColumnEdit { get => columnEdit; set { columnEdit = value; View?.OnColumnsChanged(); } }
        public int Width { get; set; } = 75;
        public int MinWidth { get; set; } = 20;
        /// <summary>
        /// This stub keeps MaxWidth but never applies it to the DataGridView column, so a user can
        /// widen a column past it. DevExpress stops resizing at this width.
        /// </summary>
        public int MaxWidth { get; set; }
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        /// <summary>
        /// This stub keeps GroupFormat but never reads it: group headers show the DisplayFormat
        /// text. DevExpress formats group row values with GroupFormat.
        /// </summary>
        public FormatInfo GroupFormat { get; } = new FormatInfo();
        public AppearanceObject AppearanceCell { get; } = new AppearanceObject();
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
        public GridColumnSummaryItemCollection Summary { get; }
        public UnboundColumnType UnboundType { get; set; }
        public int SortIndex { get; set; } = -1;

        public int VisibleIndex
        {
            get => visibleIndex;
            set { visibleIndex = value; View?.OnColumnsChanged(); }
        }

        public bool Visible
        {
            get => visibleIndex >= 0;
            set
            {
                if (value == Visible) return;
                visibleIndex = value ? (View?.Columns.Count(c => c.Visible) ?? 0) : -1;
                View?.OnColumnsChanged();
            }
        }

        public ColumnSortOrder SortOrder
        {
            get => sortOrder;
            set
            {
                if (value != ColumnSortOrder.None && SortIndex < 0) SortIndex = View?.Columns.Count(c => c.SortOrder != ColumnSortOrder.None) ?? 0;
                if (value == ColumnSortOrder.None) SortIndex = -1;
                sortOrder = value;
                View?.RefreshData();
            }
        }
    }

    public class GridColumnSortInfo
    {
        public GridColumnSortInfo(GridColumn column, ColumnSortOrder sortOrder) { Column = column; SortOrder = sortOrder; }
        public GridColumn Column { get; }
        public ColumnSortOrder SortOrder { get; }
    }

    public class GridColumnSortInfoCollection : List<GridColumnSortInfo>
    {
        public new void Add(GridColumnSortInfo info) { base.Add(info); info.Column.SortOrder = info.SortOrder; }
        public void AddRange(GridColumnSortInfo[] infos) { foreach (var i in infos) Add(i); }
    }

    public class GridColumnCollection : IEnumerable<GridColumn>
    {
        readonly ColumnView view;
        readonly List<GridColumn> list = new List<GridColumn>();
        internal GridColumnCollection(ColumnView view) { this.view = view; }
        public int Count => list.Count;
        public GridColumn this[int index] => list[index];
        // By field name, as the screens look columns up (any case).
        public GridColumn this[string fieldName] => ColumnByFieldName(fieldName);
        public GridColumn ColumnByFieldName(string fieldName) => list.FirstOrDefault(c => c.FieldName == fieldName) ?? list.FirstOrDefault(c => string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase));
        public int IndexOf(GridColumn column) => list.IndexOf(column);
        public GridColumn Add(GridColumn column) { Insert(list.Count, column); return column; }
        public GridColumn AddField(string fieldName) => Add(new GridColumn { FieldName = fieldName, Name = "col" + fieldName });
        public void AddRange(GridColumn[] columns) { foreach (var c in columns) Insert(list.Count, c); }
        public void Insert(int index, GridColumn column)
        {
            list.Insert(index, column);
            column.View = view;
            view.OnColumnsChanged();
        }
        public void Remove(GridColumn column) { list.Remove(column); view.OnColumnsChanged(); }
        public void Clear() { list.Clear(); view.OnColumnsChanged(); }
        public IEnumerator<GridColumn> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public class CustomColumnDataEventArgs : EventArgs
    {
        internal CustomColumnDataEventArgs(GridColumn column, int listSourceRowIndex, object row, object value, bool isGetData)
        {
            Column = column; ListSourceRowIndex = listSourceRowIndex; Row = row; Value = value; IsGetData = isGetData;
        }
        public GridColumn Column { get; }
        public int ListSourceRowIndex { get; }
        public object Row { get; }
        public object Value { get; set; }
        public bool IsGetData { get; }
        public bool IsSetData => !IsGetData;
    }
    public delegate void CustomColumnDataEventHandler(object sender, CustomColumnDataEventArgs e);

    public class FocusedRowChangedEventArgs : EventArgs
    {
        public FocusedRowChangedEventArgs(int prevFocusedRowHandle, int focusedRowHandle) { PrevFocusedRowHandle = prevFocusedRowHandle; FocusedRowHandle = focusedRowHandle; }
        public int PrevFocusedRowHandle { get; }
        public int FocusedRowHandle { get; }
    }
    public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);

    public class ColumnViewOptionsBehavior
    {
        public bool Editable { get; set; } = true;
    }

    public abstract class BaseView : Component, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { } void ISupportInitialize.EndInit() { }
        public string Name { get; set; } = "";
        public GridControl GridControl { get; set; }
        internal virtual void Attach(GridControl grid) { GridControl = grid; }
        internal virtual void Detach() { }
        internal virtual void OnDataSourceChanged() { }
        public virtual void RefreshData() { }
    }

    // A view of rows and columns: reads the grid's data source, filters it by the find text, sorts it by the
    // sorted columns, and shows it in the grid control's DataGridView.
    public abstract class ColumnView : BaseView
    {
        List<object> source = new List<object>();
        List<int> rows = new List<int>();
        // The grid's lines: a row handle, or -n for the n-th group header (text in groupTexts).
        List<int> display = new List<int>();
        List<string> groupTexts = new List<string>();
        List<GridColumn> grouped = new List<GridColumn>();
        PropertyDescriptorCollection properties = new PropertyDescriptorCollection(null);
        readonly HashSet<object> selected = new HashSet<object>();
        int focused = GridControl.InvalidRowHandle;
        string findText = "";
        bool building;
        DataGridViewCheckBoxColumn selectorColumn;

        protected ColumnView() { Columns = new GridColumnCollection(this); }

        public GridColumnCollection Columns { get; }
        public GridColumnSortInfoCollection SortInfo { get; } = new GridColumnSortInfoCollection();
        public ColumnViewOptionsBehavior OptionsBehavior { get; } = new ColumnViewOptionsBehavior();
        public event CustomColumnDataEventHandler CustomUnboundColumnData;
        public event FocusedRowChangedEventHandler FocusedRowChanged;
        /// <summary>
        /// This stub raises a plain EventHandler with EventArgs.Empty. DevExpress raises it with
        /// SelectionChangedEventArgs, which give the kind of change and the row handle.
        /// </summary>
        public event EventHandler SelectionChanged;
        public object DataSource => GridControl?.DataSource;
        public int RowCount => rows.Count;
        protected virtual bool CheckBoxSelector => false;
        protected virtual int GroupLevels => 0;
        protected virtual string GroupSummaryText(List<int> rowHandles) => "";
        protected virtual bool MultiSelect => false;

        internal override void Attach(GridControl grid)
        {
            base.Attach(grid);
            var g = grid.Grid;
            g.CellValueNeeded -= CellValueNeeded; g.CellValueNeeded += CellValueNeeded;
            g.CellValuePushed -= CellValuePushed; g.CellValuePushed += CellValuePushed;
            g.CellFormatting -= CellFormatting; g.CellFormatting += CellFormatting;
            g.CurrentCellChanged -= CurrentCellChanged; g.CurrentCellChanged += CurrentCellChanged;
            g.ColumnHeaderMouseClick -= HeaderClick; g.ColumnHeaderMouseClick += HeaderClick;
            g.CurrentCellDirtyStateChanged -= DirtyStateChanged; g.CurrentCellDirtyStateChanged += DirtyStateChanged;
            g.SelectionChanged -= GridSelectionChanged; g.SelectionChanged += GridSelectionChanged;
            g.ColumnWidthChanged -= WidthChanged; g.ColumnWidthChanged += WidthChanged;
            g.ColumnDisplayIndexChanged -= DisplayIndexChanged; g.ColumnDisplayIndexChanged += DisplayIndexChanged;
            g.RowPostPaint -= RowPostPaint; g.RowPostPaint += RowPostPaint;
            OnDataSourceChanged();
        }

        internal override void Detach()
        {
            if (GridControl == null) return;
            var g = GridControl.Grid;
            g.CellValueNeeded -= CellValueNeeded; g.CellValuePushed -= CellValuePushed; g.CellFormatting -= CellFormatting;
            g.CurrentCellChanged -= CurrentCellChanged; g.ColumnHeaderMouseClick -= HeaderClick;
            g.CurrentCellDirtyStateChanged -= DirtyStateChanged; g.SelectionChanged -= GridSelectionChanged;
            g.ColumnWidthChanged -= WidthChanged; g.ColumnDisplayIndexChanged -= DisplayIndexChanged; g.RowPostPaint -= RowPostPaint;
        }

        bool Active => GridControl != null && GridControl.MainView == this;

        internal override void OnDataSourceChanged()
        {
            if (!Active) return;
            selected.Clear();
            ReadSource();
            if (Columns.Count == 0)
                foreach (PropertyDescriptor p in properties) { var c = Columns.AddField(p.Name); c.Visible = true; }
            RefreshData();
        }

        void ReadSource()
        {
            object data = GridControl?.DataSource;
            if (data is DataTable table) data = table.DefaultView;
            IList list = data is IListSource s ? s.GetList() : data as IList;
            source = list == null ? new List<object>() : list.Cast<object>().ToList();
            properties = list == null ? new PropertyDescriptorCollection(null) : ListBindingHelper.GetListItemProperties(list);
        }

        // Re-reads the data source and applies the find filter and the sort.
        public override void RefreshData()
        {
            if (!Active) return;
            ReadSource();
            IEnumerable<int> indices = Enumerable.Range(0, source.Count);
            if (!string.IsNullOrEmpty(findText))
            {
                var visible = VisibleColumns.ToList();
                indices = indices.Where(i => visible.Any(c => GetDisplayText(source[i], i, c).IndexOf(findText, StringComparison.OrdinalIgnoreCase) >= 0));
            }
            var sorted = Columns.Where(c => c.SortOrder != ColumnSortOrder.None).OrderBy(c => c.SortIndex).ToList();
            var list = indices.ToList();
            if (sorted.Count > 0)
            {
                IOrderedEnumerable<int> ordered = null;
                foreach (var c in sorted)
                {
                    Func<int, object> key = i => SortKey(GetValue(source[i], i, c));
                    bool desc = c.SortOrder == ColumnSortOrder.Descending;
                    ordered = ordered == null
                        ? (desc ? list.OrderByDescending(key, ValueComparer.Instance) : list.OrderBy(key, ValueComparer.Instance))
                        : (desc ? ordered.ThenByDescending(key, ValueComparer.Instance) : ordered.ThenBy(key, ValueComparer.Instance));
                }
                list = ordered.ToList();
            }
            rows = list;
            BuildGroups(sorted.Take(GroupLevels).ToList());
            int old = focused;
            focused = rows.Count == 0 ? GridControl.InvalidRowHandle : (focused < 0 || focused >= rows.Count ? 0 : focused);
            ShowRows();
            if (old != focused) FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(old, focused));
        }

        // Adds a header line before each run of rows with the same values in the grouped columns.
        void BuildGroups(List<GridColumn> columns)
        {
            grouped = columns;
            display = new List<int>();
            groupTexts = new List<string>();
            string[] last = null;
            for (int h = 0; h < rows.Count; h++)
            {
                var keys = columns.Select(c => GetRowCellDisplayText(h, c)).ToArray();
                for (int level = 0; level < keys.Length; level++)
                {
                    if (last != null && Enumerable.Range(0, level + 1).All(i => keys[i] == last[i])) continue;
                    var members = Enumerable.Range(h, rows.Count - h)
                        .TakeWhile(x => Enumerable.Range(0, level + 1).All(i => GetRowCellDisplayText(x, columns[i]) == keys[i])).ToList();
                    groupTexts.Add(new string(' ', level * 6) + columns[level].Caption + ": " + keys[level] + "    " + GroupSummaryText(members));
                    display.Add(-groupTexts.Count);
                }
                last = keys;
                display.Add(h);
            }
        }

        int Handle(int gridRow) => gridRow >= 0 && gridRow < display.Count ? display[gridRow] : GridControl.InvalidRowHandle;
        int GridRow(int rowHandle) => display.IndexOf(rowHandle);

        static object SortKey(object value) => value is DBNull ? null : value;

        class ValueComparer : IComparer<object>
        {
            internal static readonly ValueComparer Instance = new ValueComparer();
            public int Compare(object x, object y)
            {
                if (x == null) return y == null ? 0 : -1;
                if (y == null) return 1;
                try { return Comparer.Default.Compare(x, y); } catch (ArgumentException) { return string.Compare(x.ToString(), y.ToString(), StringComparison.CurrentCulture); }
            }
        }

        internal void OnColumnsChanged() { if (Active && !building) ShowRows(true); }

        protected IEnumerable<GridColumn> VisibleColumns => Columns.Where(c => c.Visible).OrderBy(c => c.VisibleIndex);

        // Rebuilds the DataGridView's columns (visible ones, by VisibleIndex) and its row count.
        protected void ShowRows(bool rebuildColumns = false)
        {
            var g = GridControl.Grid;
            building = true;
            try
            {
                var visible = VisibleColumns.Except(grouped).ToList();
                bool same = g.Columns.Count == visible.Count + (CheckBoxSelector ? 1 : 0) &&
                            visible.Select((c, i) => g.Columns[i + (CheckBoxSelector ? 1 : 0)].Tag == c).All(x => x);
                if (!same || rebuildColumns)
                {
                    g.RowCount = 0;
                    g.Columns.Clear();
                    selectorColumn = null;
                    if (CheckBoxSelector)
                    {
                        selectorColumn = new DataGridViewCheckBoxColumn { HeaderText = "", Width = 28, Frozen = true };
                        g.Columns.Add(selectorColumn);
                    }
                    foreach (var c in visible)
                    {
                        bool check = c.ColumnEdit is RepositoryItemCheckEdit || PropertyType(c) == typeof(bool);
                        DataGridViewColumn col = check ? (DataGridViewColumn)new DataGridViewCheckBoxColumn() : new DataGridViewTextBoxColumn();
                        col.HeaderText = c.Caption;
                        col.Name = c.Name;
                        col.Tag = c;
                        col.Width = Math.Max(c.Width, Math.Max(c.MinWidth, 2));
                        col.SortMode = DataGridViewColumnSortMode.Programmatic;
                        col.ReadOnly = !OptionsBehavior.Editable || !c.OptionsColumn.AllowEdit || c.OptionsColumn.ReadOnly;
                        g.Columns.Add(col);
                    }
                    AddExtraColumns(g);
                }
                foreach (DataGridViewColumn col in g.Columns)
                    if (col.Tag is GridColumn c)
                        col.HeaderCell.SortGlyphDirection = c.SortOrder == ColumnSortOrder.Ascending ? SortOrder.Ascending : c.SortOrder == ColumnSortOrder.Descending ? SortOrder.Descending : SortOrder.None;
                g.MultiSelect = MultiSelect && !CheckBoxSelector;
                g.RowCount = g.Columns.Count > 0 ? display.Count : 0;
                int line = GridRow(focused);
                if (line >= 0 && line < g.RowCount && g.Columns.Count > 0)
                {
                    var cell = g.CurrentCell;
                    if (cell == null || cell.RowIndex != line) g.CurrentCell = g.Rows[line].Cells[g.Columns.Cast<DataGridViewColumn>().First(x => x.Visible).Index];
                }
                g.Invalidate();
            }
            finally { building = false; }
            ShowFooter();
        }

        protected virtual void AddExtraColumns(DataGridView grid) { }
        protected virtual void ShowFooter() { }
        protected virtual void StyleRow(int rowHandle, DataGridViewCellStyle style) { }
        protected virtual object ExtraColumnValue(int rowHandle, DataGridViewColumn column) => null;

        Type PropertyType(GridColumn c)
        {
            if (c.UnboundType == UnboundColumnType.Boolean) return typeof(bool);
            var p = properties.Find(c.FieldName, true);
            return p == null ? null : Nullable.GetUnderlyingType(p.PropertyType) ?? p.PropertyType;
        }

        object GetValue(object row, int listIndex, GridColumn column)
        {
            if (column == null) return null;
            var p = properties.Find(column.FieldName, true);
            // A column typed unbound whose field the source has shows that field.
            if (column.UnboundType != UnboundColumnType.Bound && p == null)
            {
                var e = new CustomColumnDataEventArgs(column, listIndex, row, null, true);
                CustomUnboundColumnData?.Invoke(this, e);
                return e.Value;
            }
            return p?.GetValue(row);
        }

        string GetDisplayText(object row, int listIndex, GridColumn column)
        {
            var value = GetValue(row, listIndex, column);
            return column.ColumnEdit != null && !(column.ColumnEdit is RepositoryItemCheckEdit) && column.DisplayFormat.FormatType == FormatType.None
                ? column.ColumnEdit.GetDisplayText(value) : column.DisplayFormat.Format(value);
        }

        bool Valid(int rowHandle) => rowHandle >= 0 && rowHandle < rows.Count;

        public object GetRow(int rowHandle) => Valid(rowHandle) ? source[rows[rowHandle]] : null;
        public DataRow GetDataRow(int rowHandle) => (GetRow(rowHandle) as DataRowView)?.Row;
        public object GetFocusedRow() => GetRow(focused);

        public object GetRowCellValue(int rowHandle, GridColumn column) => Valid(rowHandle) ? GetValue(source[rows[rowHandle]], rows[rowHandle], column) : null;
        public object GetRowCellValue(int rowHandle, string fieldName) => GetRowCellValue(rowHandle, Columns[fieldName] ?? new GridColumn { FieldName = fieldName });
        internal string GetRowCellDisplayText(int rowHandle, GridColumn column) => Valid(rowHandle) ? GetDisplayText(source[rows[rowHandle]], rows[rowHandle], column) : "";
        public object GetFocusedRowCellValue(GridColumn column) => GetRowCellValue(focused, column);
        public object GetFocusedRowCellValue(string fieldName) => GetRowCellValue(focused, fieldName);

        internal void SetRowCellValue(int rowHandle, GridColumn column, object value)
        {
            if (!Valid(rowHandle) || column == null) return;
            object row = source[rows[rowHandle]];
            if (column.UnboundType != UnboundColumnType.Bound)
                CustomUnboundColumnData?.Invoke(this, new CustomColumnDataEventArgs(column, rows[rowHandle], row, value, false));
            else
            {
                var p = properties.Find(column.FieldName, true);
                if (p != null && !p.IsReadOnly)
                {
                    var type = Nullable.GetUnderlyingType(p.PropertyType) ?? p.PropertyType;
                    p.SetValue(row, value == null || value is DBNull ? (object)DBNull.Value : Convert.ChangeType(value, type));
                    (row as DataRowView)?.EndEdit();
                }
            }
            InvalidateRow(rowHandle);
        }

        void InvalidateRow(int rowHandle) { int line = GridRow(rowHandle); if (line >= 0) GridControl?.Grid.InvalidateRow(line); }

        public int FocusedRowHandle
        {
            get => focused;
            set
            {
                int old = focused;
                focused = value;
                int line = GridRow(value);
                if (Active && Valid(value) && line >= 0 && GridControl.Grid.RowCount > line && GridControl.Grid.Columns.Count > 0)
                {
                    building = true;
                    try { GridControl.Grid.CurrentCell = GridControl.Grid.Rows[line].Cells[GridControl.Grid.CurrentCell?.ColumnIndex ?? 0]; }
                    finally { building = false; }
                }
                if (old != value) FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(old, value));
            }
        }

        // Selection: kept by data row, so it survives a sort or a filter.
        object Key(int rowHandle) { var row = source[rows[rowHandle]]; return (row as DataRowView)?.Row ?? row; }
        public int[] GetSelectedRows() => Enumerable.Range(0, rows.Count).Where(IsRowSelected).ToArray();
        public int SelectedRowsCount => GetSelectedRows().Length;
        public bool IsRowSelected(int rowHandle) => Valid(rowHandle) && selected.Contains(Key(rowHandle));
        public void SelectRow(int rowHandle) { if (Valid(rowHandle) && selected.Add(Key(rowHandle))) OnSelectionChanged(rowHandle); }
        public void UnselectRow(int rowHandle) { if (Valid(rowHandle) && selected.Remove(Key(rowHandle))) OnSelectionChanged(rowHandle); }
        public void ClearSelection() { selected.Clear(); OnSelectionChanged(-1); }
        void OnSelectionChanged(int rowHandle)
        {
            if (rowHandle >= 0) InvalidateRow(rowHandle); else GridControl?.Grid.Invalidate();
            SelectionChanged?.Invoke(this, EventArgs.Empty);
        }

        public void ShowFindPanel()
        {
            if (GridControl == null) return;
            GridControl.FindPanel.Visible = true;
            GridControl.FindBox.Focus();
        }

        // Keeps only the rows whose shown text in a visible column contains the text (any case).
        public void ApplyFindFilter(string text)
        {
            findText = text ?? "";
            if (GridControl != null && GridControl.FindBox.Text != findText) GridControl.FindBox.Text = findText;
            RefreshData();
        }

        public void BestFitColumns()
        {
            if (!Active) return;
            GridControl.Grid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells);
            foreach (DataGridViewColumn col in GridControl.Grid.Columns) if (col.Tag is GridColumn c) c.Width = col.Width;
        }

        void CellValueNeeded(object sender, DataGridViewCellValueEventArgs e)
        {
            var col = GridControl.Grid.Columns[e.ColumnIndex];
            int h = Handle(e.RowIndex);
            if (h < 0) e.Value = null;
            else if (col == selectorColumn) e.Value = IsRowSelected(h);
            else if (col.Tag is GridColumn c) e.Value = GetRowCellValue(h, c);
            else e.Value = ExtraColumnValue(h, col);
            // The book stand-in keeps bit fields as integers: a check box shows a value other than 0 ticked, an empty one not.
            if (col is DataGridViewCheckBoxColumn && !(e.Value is bool)) e.Value = e.Value != null && !(e.Value is DBNull) && Convert.ToString(e.Value) != "0";
        }

        void CellValuePushed(object sender, DataGridViewCellValueEventArgs e)
        {
            var col = GridControl.Grid.Columns[e.ColumnIndex];
            int h = Handle(e.RowIndex);
            if (col == selectorColumn) { if (e.Value is bool b && b) SelectRow(h); else UnselectRow(h); }
            else if (col.Tag is GridColumn c) SetRowCellValue(h, c, e.Value);
        }

        void DirtyStateChanged(object sender, EventArgs e)
        {
            var g = GridControl.Grid;
            if (g.IsCurrentCellDirty && g.CurrentCell is DataGridViewCheckBoxCell) g.CommitEdit(DataGridViewDataErrorContexts.Commit);
        }

        void CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            if (e.RowIndex < 0) return;
            var col = GridControl.Grid.Columns[e.ColumnIndex];
            int h = Handle(e.RowIndex);
            if (h < 0)
            {
                e.CellStyle.BackColor = e.CellStyle.SelectionBackColor = SystemColors.ControlLight;
                e.Value = col is DataGridViewCheckBoxColumn ? (object)false : "";
                e.FormattingApplied = true;
                return;
            }
            if (col.Tag is GridColumn c)
            {
                if (c.AppearanceCell.Options.UseBackColor) e.CellStyle.BackColor = c.AppearanceCell.BackColor;
                if (!(col is DataGridViewCheckBoxColumn))
                {
                    e.Value = GetRowCellDisplayText(h, c);
                    e.FormattingApplied = true;
                }
            }
            StyleRow(h, e.CellStyle);
        }

        // A group header's text is drawn across its whole line.
        void RowPostPaint(object sender, DataGridViewRowPostPaintEventArgs e)
        {
            int h = Handle(e.RowIndex);
            if (h >= 0 || h == GridControl.InvalidRowHandle) return;
            var g = GridControl.Grid;
            var bounds = new Rectangle(e.RowBounds.Left + g.RowHeadersWidth, e.RowBounds.Top, e.RowBounds.Width - g.RowHeadersWidth, e.RowBounds.Height);
            using (var back = new SolidBrush(SystemColors.ControlLight)) e.Graphics.FillRectangle(back, bounds);
            using (var bold = new Font(g.Font, FontStyle.Bold))
                TextRenderer.DrawText(e.Graphics, groupTexts[-h - 1], bold, bounds, SystemColors.ControlText, TextFormatFlags.Left | TextFormatFlags.VerticalCenter);
        }

        void CurrentCellChanged(object sender, EventArgs e)
        {
            if (building) return;
            var cell = GridControl.Grid.CurrentCell;
            int h = cell == null ? -1 : Handle(cell.RowIndex);
            if (h >= 0 && h != focused) FocusedRowHandle = h;
        }

        void GridSelectionChanged(object sender, EventArgs e)
        {
            if (building || CheckBoxSelector || !MultiSelect) return;
            selected.Clear();
            foreach (DataGridViewRow r in GridControl.Grid.SelectedRows) if (Valid(Handle(r.Index))) selected.Add(Key(Handle(r.Index)));
            SelectionChanged?.Invoke(this, EventArgs.Empty);
        }

        void HeaderClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (!(GridControl.Grid.Columns[e.ColumnIndex].Tag is GridColumn c)) return;
            var order = c.SortOrder == ColumnSortOrder.Ascending ? ColumnSortOrder.Descending : ColumnSortOrder.Ascending;
            foreach (var other in Columns) if (other != c && other.SortOrder != ColumnSortOrder.None) other.SortOrder = ColumnSortOrder.None;
            c.SortOrder = order;
        }

        void WidthChanged(object sender, DataGridViewColumnEventArgs e) { if (!building && e.Column.Tag is GridColumn c) c.Width = e.Column.Width; }

        void DisplayIndexChanged(object sender, DataGridViewColumnEventArgs e)
        {
            if (building) return;
            foreach (DataGridViewColumn col in GridControl.Grid.Columns)
                if (col.Tag is GridColumn c) c.VisibleIndex = col.DisplayIndex - (CheckBoxSelector ? 1 : 0);
        }

        // The visible columns and the shown rows as text, as print and export show them.
        IEnumerable<GridColumn> ExportColumns => VisibleColumns;

        /// <summary>
        /// This stub writes one bold caption row and then one row per shown data row, without group
        /// lines or footer summaries. The DevExpress export also writes the view's group rows and
        /// summaries.
        /// </summary>
        public void ExportToXls(string filePath, XlsExportOptions options)
        {

            var book = new NPOI.HSSF.UserModel.HSSFWorkbook();
            var sheet = book.CreateSheet(options.SheetName);
            sheet.DisplayGridlines = options.ShowGridLines;
            var columns = ExportColumns.ToList();
            var bold = book.CreateFont(); bold.IsBold = true;
            var headerStyle = book.CreateCellStyle(); headerStyle.SetFont(bold);
            var dateStyle = book.CreateCellStyle(); dateStyle.DataFormat = book.CreateDataFormat().GetFormat("dd/mm/yyyy hh:mm");
            var header = sheet.CreateRow(0);
            for (int c = 0; c < columns.Count; c++) { var cell = header.CreateCell(c); cell.SetCellValue(columns[c].Caption); cell.CellStyle = headerStyle; }
            for (int r = 0; r < rows.Count; r++)
            {
                var row = sheet.CreateRow(r + 1);
                for (int c = 0; c < columns.Count; c++)
                {
                    var value = GetRowCellValue(r, columns[c]);
                    var cell = row.CreateCell(c);
                    switch (value)
                    {
                        case null: case DBNull _: break;
                        case DateTime d: cell.SetCellValue(d); cell.CellStyle = dateStyle; break;
                        case bool b: cell.SetCellValue(b); break;
                        case byte _: case short _: case int _: case long _: case float _: case double _: case decimal _:
                            cell.SetCellValue(Convert.ToDouble(value)); break;
                        default: cell.SetCellValue(GetRowCellDisplayText(r, columns[c])); break;
                    }
                }
            }
            for (int c = 0; c < columns.Count; c++) sheet.SetColumnWidth(c, Math.Min(255, Math.Max(8, columns[c].Width / 7)) * 256);
            using (var file = File.Create(filePath)) book.Write(file);
        }

        // Shows the visible columns and shown rows in a print preview window. Mono's print preview prints
        // through PrintDocument.Print, which needs an installed printer: the pages are drawn here on letter-sized images.
        public void ShowPrintPreview()
        {
            var columns = ExportColumns.ToList();
            int next = 0;
            PrintPageEventHandler printPage = (s, e) =>
            {
                var font = SystemFonts.DefaultFont;
                using (var bold = new Font(font, FontStyle.Bold))
                {
                    var area = e.MarginBounds;
                    int total = Math.Max(columns.Sum(c => c.Width), 1);
                    float y = area.Top, line = font.GetHeight(e.Graphics) + 4;
                    void Line(Func<GridColumn, string> text, Font f)
                    {
                        float x = area.Left;
                        foreach (var c in columns)
                        {
                            float w = area.Width * c.Width / (float)total;
                            e.Graphics.DrawString(text(c), f, Brushes.Black, new RectangleF(x, y, w - 2, line));
                            x += w;
                        }
                        y += line;
                    }
                    Line(c => c.Caption, bold);
                    while (next < rows.Count && y + line <= area.Bottom) { int r = next++; Line(c => GetRowCellDisplayText(r, c), font); }
                    e.HasMorePages = next < rows.Count;
                }
            };
            var pages = new FlowLayoutPanel { Dock = DockStyle.Fill, AutoScroll = true, BackColor = Color.Gray };
            for (bool more = true; more; )
            {
                var page = new Bitmap(850, 1100);
                using (var graphics = Graphics.FromImage(page))
                {
                    graphics.Clear(Color.White);
                    var e = new PrintPageEventArgs(graphics, new Rectangle(100, 100, 650, 900), new Rectangle(0, 0, 850, 1100), null);
                    printPage(this, e);
                    more = e.HasMorePages;
                }
                pages.Controls.Add(new PictureBox { Image = page, SizeMode = PictureBoxSizeMode.AutoSize });
            }
            var preview = new Form { Text = "Vista previa", Width = 900, Height = 700 };
            preview.Controls.Add(pages);
            preview.Show();
        }

        // Saves the columns' order, widths, visibility and sort as XML.
        public void SaveLayoutToXml(string xmlFile)
        {
            // The XML uses this stub's own Column element format, not the DevExpress layout
            // serializer's. A layout file saved by one cannot be restored by the other.
            new XElement("Layout", Columns.Select(c => new XElement("Column",
                new XAttribute("Name", c.Name ?? ""), new XAttribute("FieldName", c.FieldName ?? ""),
                new XAttribute("VisibleIndex", c.VisibleIndex), new XAttribute("Width", c.Width),
                new XAttribute("SortOrder", c.SortOrder), new XAttribute("SortIndex", c.SortIndex)))).Save(xmlFile);
        }

        public void RestoreLayoutFromXml(string xmlFile)
        {
            building = true;
            try
            {
                foreach (var e in XElement.Load(xmlFile).Elements("Column"))
                {
                    var c = Columns.FirstOrDefault(x => !string.IsNullOrEmpty(x.Name) && x.Name == (string)e.Attribute("Name")) ?? Columns.ColumnByFieldName((string)e.Attribute("FieldName"));
                    if (c == null) continue;
                    c.VisibleIndex = (int)e.Attribute("VisibleIndex");
                    c.Width = (int)e.Attribute("Width");
                    c.SortIndex = (int)e.Attribute("SortIndex");
                    c.SortOrder = (ColumnSortOrder)Enum.Parse(typeof(ColumnSortOrder), (string)e.Attribute("SortOrder"));
                }
            }
            finally { building = false; }
            if (Active) { ShowRows(true); RefreshData(); }
        }
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public enum GridMultiSelectMode { RowSelect, CellSelect, CheckBoxRowSelect }

    public class GridOptionsView
    {
        internal Action Changed;
        bool showFooter, showPreview;
        public bool ShowFooter { get => showFooter; set { showFooter = value; Changed?.Invoke(); } }
        public bool ShowPreview { get => showPreview; set { showPreview = value; Changed?.Invoke(); } }
    }

    public class GridOptionsSelection
    {
        internal Action Changed;
        bool multiSelect; GridMultiSelectMode mode;
        public bool MultiSelect { get => multiSelect; set { multiSelect = value; Changed?.Invoke(); } }
        /// <summary>
        /// In this stub CellSelect behaves as RowSelect, because the DataGridView always selects
        /// full rows. In DevExpress, CellSelect selects single cells.
        /// </summary>
        public GridMultiSelectMode MultiSelectMode { get => mode; set { mode = value; Changed?.Invoke(); } }
    }

    public class RowStyleEventArgs : EventArgs
    {
        public RowStyleEventArgs(int rowHandle, AppearanceObject appearance) { RowHandle = rowHandle; Appearance = appearance; }
        public int RowHandle { get; }
        public AppearanceObject Appearance { get; }
    }
    public delegate void RowStyleEventHandler(object sender, RowStyleEventArgs e);

    public class GridGroupSummaryItemCollection : List<GridSummaryItem>
    {
        public void AddRange(GridSummaryItem[] items) => base.AddRange(items);
    }

    public class GridView : ColumnView
    {
        DataGridViewTextBoxColumn previewColumn;
        public GridView()
        {
            OptionsView.Changed = () => OnColumnsChanged();
            OptionsSelection.Changed = () => OnColumnsChanged();
        }
        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridOptionsSelection OptionsSelection { get; } = new GridOptionsSelection();
        public GridGroupSummaryItemCollection GroupSummary { get; } = new GridGroupSummaryItemCollection();
        /// <summary>
        /// This stub stores the text but shows no group panel. DevExpress shows this text in the
        /// group panel above the column headers.
        /// </summary>
        public string GroupPanelText { get; set; } = "";
        public string PreviewFieldName { get; set; } = "";
        int groupCount;
        public int GroupCount { get => groupCount; set { groupCount = value; RefreshData(); } }
        public event RowStyleEventHandler RowStyle;

        protected override bool CheckBoxSelector => OptionsSelection.MultiSelect && OptionsSelection.MultiSelectMode == GridMultiSelectMode.CheckBoxRowSelect;
        protected override bool MultiSelect => OptionsSelection.MultiSelect;
        // The first GroupCount sorted columns group the rows.
        protected override int GroupLevels => GroupCount;

        protected override string GroupSummaryText(List<int> rowHandles) =>
            string.Join("  ", GroupSummary.Select(s => s.Compute(rowHandles.Select(r => GetRowCellValue(r, s.FieldName)))));

        // The preview text (PreviewFieldName) is shown in a last, wide column.
        protected override void AddExtraColumns(DataGridView grid)
        {
            // DevExpress draws the preview text in a section under each data row. This stub puts
            // it in one extra column at the right instead.
            previewColumn = null;
            if (!OptionsView.ShowPreview || string.IsNullOrEmpty(PreviewFieldName)) return;
            previewColumn = new DataGridViewTextBoxColumn { HeaderText = PreviewFieldName, MinimumWidth = 300, ReadOnly = true, AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill };
            grid.Columns.Add(previewColumn);
        }

        protected override object ExtraColumnValue(int rowHandle, DataGridViewColumn column) =>
            column == previewColumn ? GetRowCellValue(rowHandle, PreviewFieldName) : null;

        protected override void StyleRow(int rowHandle, DataGridViewCellStyle style)
        {
            if (RowStyle == null) return;
            var appearance = new AppearanceObject();
            RowStyle(this, new RowStyleEventArgs(rowHandle, appearance));
            if (appearance.Options.UseBackColor) style.BackColor = appearance.BackColor;
            if (appearance.Options.UseForeColor) style.ForeColor = appearance.ForeColor;
            if (appearance.Options.UseFont && appearance.Font != null) style.Font = appearance.Font;
        }

        // The footer lists each visible column's summaries over the shown rows.
        protected override void ShowFooter()
        {
            // This stub joins all the summaries into one label line under the grid. DevExpress
            // shows each summary in the footer cell under its own column.
            var footer = GridControl.Footer;
            footer.Visible = OptionsView.ShowFooter;
            if (!OptionsView.ShowFooter) return;
            footer.Text = string.Join("    ", VisibleColumns.SelectMany(c => c.Summary.Select(s =>
                s.Compute(Enumerable.Range(0, RowCount).Select(r => GetRowCellValue(r, Columns[s.FieldName] ?? c))))));
        }
    }
}

namespace DevExpress.XtraGrid.Views.BandedGrid
{
    public class BandedGridColumn : GridColumn { }

    public class GridBand : Component
    {
        public string Name { get; set; } = "";
        public string Caption { get; set; } = "";
        public int Width { get; set; }
        public List<BandedGridColumn> Columns { get; } = new List<BandedGridColumn>();
    }

    public class GridBandCollection : List<GridBand>
    {
        public void AddRange(GridBand[] bands) => base.AddRange(bands);
    }

    public class BandedGridView : GridView
    {
        /// <summary>
        /// This stub keeps the bands but never draws them: the view shows plain column headers like
        /// a GridView. DevExpress draws band headers above their columns.
        /// </summary>
        public GridBandCollection Bands { get; } = new GridBandCollection();
    }
}
