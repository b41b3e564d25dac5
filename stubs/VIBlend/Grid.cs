// Stand-in for the VIBlend WinForms data grid and pivot grid, written from this program's calls
// (frmAnalytics, Sub Main). DataBind turns a DataTable into a plain, grouped or pivoted (Min) view of
// row and column hierarchies, shown in a WinForms DataGridView.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Linq;
using System.Windows.Forms;
using WinGrid = System.Windows.Forms.DataGridView;

namespace VIBlend.Utilities
{
    public enum VIBLEND_THEME { ACCESS }

    public static class Licensing
    {
        public static string LicenseContent { get; set; }
    }
}

namespace VIBlend.WinForms.DataGridView
{
    public enum PivotFieldFunction { Min }
    public enum SortingDirection { Ascending, Descending }
    public enum GridItemSortMode { None, Automatic }
    public enum AutoResizeMode { FillGrid }
    public enum FilterDisplayMode { Checkboxes }
    public enum GridLinesDisplayMode { Both }
    public enum PivotTotalsMode { LimitedGrid }

    public class DataGridLocalization { }

    public class BoundField
    {
        internal readonly string Text, DataField;
        public BoundField(string text, string dataField) { Text = text; DataField = dataField; }
    }

    public class BoundValueField : BoundField
    {
        // Min is the only function there is, and BindPivot applies it.
        public BoundValueField(string text, string dataField, PivotFieldFunction function) : base(text, dataField) { }
    }

    public class BoundFieldEventArgs : EventArgs
    {
        internal BoundFieldEventArgs(HierarchyItem item) { HierarchyItem = item; }
        public HierarchyItem HierarchyItem { get; }
    }

    public class GridCell
    {
        internal GridCell(object value) { Value = value; }
        public object Value { get; }
    }

    /// <summary>Items of a hierarchy level; an index past the end gives Nothing.</summary>
    public class HierarchyItemsCollection : IEnumerable<HierarchyItem>
    {
        internal readonly List<HierarchyItem> List = new List<HierarchyItem>();
        public HierarchyItem this[int index] => index >= 0 && index < List.Count ? List[index] : null;
        public IEnumerator<HierarchyItem> GetEnumerator() => List.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => List.GetEnumerator();
    }

    public class HierarchyItem
    {
        internal readonly Hierarchy Owner;
        internal readonly object Key;
        internal readonly List<HierarchyItem> Children = new List<HierarchyItem>();
        internal readonly HierarchyItem Parent;
        internal readonly int Depth;
        internal bool Expanded = true;
        private int width = 100;

        internal HierarchyItem(Hierarchy owner, HierarchyItem parent, object key, string caption)
        {
            Owner = owner; Parent = parent; Key = key; Caption = caption; Depth = parent == null ? 0 : parent.Depth + 1;
        }

        public string Caption { get; set; }
        public HierarchyItemsCollection SummaryItems { get; } = new HierarchyItemsCollection();
        public string CellsFormatString { get; set; }
        public ContentAlignment CellsTextAlignment { get; set; } = ContentAlignment.MiddleLeft;
        public GridItemSortMode SortMode { get; set; }
        public bool AllowFiltering { get; set; }
        public bool IsColumnsHierarchyItem => Owner.IsColumns;
        public int Width { get => width; set { width = value; Owner.Grid.ApplyWidths(); } }

        internal HierarchyItem FirstLeaf() => Children.Count == 0 ? this : Children[0].FirstLeaf();
    }

    public class Hierarchy
    {
        internal readonly vDataGridView Grid;
        internal readonly bool IsColumns;
        private bool visible = true;

        internal Hierarchy(vDataGridView grid, bool columns) { Grid = grid; IsColumns = columns; }

        public HierarchyItemsCollection Items { get; } = new HierarchyItemsCollection();
        public bool Visible { get => visible; set { visible = value; Grid.ApplyVisibility(); } }
        /// <summary>
        /// These settings are only stored and nothing in this stub reads them, so fixed headers,
        /// drag and drop, resizing, stretching, expand buttons and compact indentation have no
        /// effect here, unlike in the VIBlend grid, where they change how the hierarchy is shown
        /// and handled.
        /// </summary>
        public bool Fixed { get; set; }
        public bool AllowDragDrop { get; set; }
        public bool AllowResize { get; set; }
        public bool AutoStretchColumns { get; set; }
        public bool ShowExpandCollapseButtons { get; set; }
        public bool CompactStyleRenderingEnabled { get; set; }
        public int CompactStyleRenderingItemsIndent { get; set; }

        public void ExpandAllItems()
        {
            foreach (var i in All()) i.Expanded = true;
            Grid.UpdateView();
        }

        /// <summary>Orders the items of each level by their cells under item (of the other hierarchy).</summary>
        public void SortBy(HierarchyItem item, SortingDirection direction)
        {
            var leaf = item.FirstLeaf();
            IComparer<GridCell> cmp = Grid.GridCellSortComparer ?? Comparer<GridCell>.Create((a, b) =>
                a.Value == null ? (b.Value == null ? 0 : 1) : b.Value == null ? -1 : Comparer.Default.Compare(a.Value, b.Value));
            int sign = direction == SortingDirection.Ascending ? 1 : -1;
            Action<List<HierarchyItem>> sort = null;
            sort = list =>
            {
                var sorted = list.OrderBy(i => new GridCell(IsColumns ? Grid.Cell(leaf, i) : Grid.Cell(i, leaf)),
                    Comparer<GridCell>.Create((a, b) => sign * cmp.Compare(a, b))).ToList();
                list.Clear();
                list.AddRange(sorted);
                foreach (var i in list) sort(i.Children);
            };
            sort(Items.List);
            Grid.UpdateView();
        }

        public void AutoResize(AutoResizeMode mode)
        {
            var cols = Grid.ShownColumns;
            if (cols.Count == 0) return;
            int w = Math.Max(20, (Grid.ClientSize.Width - Grid.LeadWidth - SystemInformation.VerticalScrollBarWidth - 2) / cols.Count);
            foreach (var c in cols) c.Width = w;
        }

        internal IEnumerable<HierarchyItem> All() => Items.List.SelectMany(Tree);

        private static IEnumerable<HierarchyItem> Tree(HierarchyItem i) =>
            new[] { i }.Concat(i.Children.SelectMany(Tree)).Concat(i.SummaryItems.List.SelectMany(Tree));

        /// <summary>The child of parent (or top item) with this key, added if missing.</summary>
        internal HierarchyItem Find(HierarchyItem parent, object key, string caption, bool expanded = true)
        {
            var list = parent == null ? Items.List : parent.Children;
            var item = list.FirstOrDefault(i => Equals(i.Key, key));
            if (item == null)
            {
                item = new HierarchyItem(this, parent, key, caption ?? Convert.ToString(key)) { Expanded = expanded };
                list.Add(item);
            }
            return item;
        }

        /// <summary>Items as shown: depth first, children of collapsed items left out, summaries when totals are on.</summary>
        internal IEnumerable<HierarchyItem> Shown(bool leavesOnly, bool totals) => Items.List.SelectMany(i => Shown(i, leavesOnly, totals));

        private static IEnumerable<HierarchyItem> Shown(HierarchyItem i, bool leavesOnly, bool totals)
        {
            bool open = i.Children.Count > 0 && i.Expanded;
            var below = open ? i.Children.Concat(totals ? i.SummaryItems.List : Enumerable.Empty<HierarchyItem>())
                                .SelectMany(c => Shown(c, leavesOnly, totals)) : Enumerable.Empty<HierarchyItem>();
            return (leavesOnly && open ? Enumerable.Empty<HierarchyItem>() : new[] { i }).Concat(below);
        }
    }

    public class CellsArea
    {
        /// <summary>
        /// Both flags are only stored: this stub never merges cells or applies conditional
        /// formatting, while the VIBlend grid does when they are on.
        /// </summary>
        public bool AllowCellMerge { get; set; }
        public bool ConditionalFormattingEnabled { get; set; }
    }

    public class vDataGridView : Control
    {
        public enum SELECTION_MODE { Cell }

        private readonly WinGrid view = new WinGrid();
        private readonly Dictionary<(HierarchyItem, HierarchyItem), object> cells = new Dictionary<(HierarchyItem, HierarchyItem), object>();
        private object dataSource;
        private HierarchyItem sortedBy;
        private SortingDirection sortDirection;
        internal List<HierarchyItem> ShownColumns = new List<HierarchyItem>();
        internal List<HierarchyItem> ShownRows = new List<HierarchyItem>();

        public event EventHandler<BoundFieldEventArgs> BindField;
        public event EventHandler BindingComplete;

        public vDataGridView()
        {
            ColumnsHierarchy = new Hierarchy(this, true);
            RowsHierarchy = new Hierarchy(this, false);
            view.Dock = DockStyle.Fill;
            view.ReadOnly = true;
            view.AllowUserToAddRows = false;
            view.AllowUserToDeleteRows = false;
            view.RowHeadersVisible = false;
            view.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.True;
            view.CellDoubleClick += (s, e) =>
            {
                if (e.RowIndex < 0 || ShownRows[e.RowIndex].Children.Count == 0) return;
                ShownRows[e.RowIndex].Expanded = !ShownRows[e.RowIndex].Expanded;
                UpdateView();
            };
            view.ColumnHeaderMouseClick += (s, e) =>
            {
                if (e.ColumnIndex == 0 || ShownColumns[e.ColumnIndex - 1].SortMode != GridItemSortMode.Automatic) return;
                var c = ShownColumns[e.ColumnIndex - 1];
                sortDirection = c == sortedBy && sortDirection == SortingDirection.Ascending ? SortingDirection.Descending : SortingDirection.Ascending;
                sortedBy = c;
                RowsHierarchy.SortBy(c, sortDirection);
            };
            Controls.Add(view);
        }

        public object DataSource
        {
            get => dataSource;
            set { dataSource = value; if (value == null) { Clear(); UpdateView(); } }
        }
        public List<BoundField> BoundFields { get; } = new List<BoundField>();
        /// <summary>
        /// Filter fields are kept but never applied, and the AllowFiltering flag of items is
        /// ignored too, so this stub shows every record; the VIBlend grid filters on these fields.
        /// </summary>
        public List<BoundField> BoundFieldsFilters { get; } = new List<BoundField>();
        public List<BoundField> GroupingColumns { get; } = new List<BoundField>();
        public List<BoundField> BoundPivotRows { get; } = new List<BoundField>();
        public List<BoundField> BoundPivotColumns { get; } = new List<BoundField>();
        public List<BoundValueField> BoundPivotValues { get; } = new List<BoundValueField>();
        public bool GroupingEnabled { get; set; }
        public bool PivotValuesOnRows { get; set; }
        public bool PivotColumnsTotalsEnabled { get; set; }
        public bool PivotRowsTotalsEnabled { get; set; }
        public PivotTotalsMode PivotColumnsTotalsMode { get; set; }
        public PivotTotalsMode PivotRowsTotalsMode { get; set; }
        public Hierarchy ColumnsHierarchy { get; }
        public Hierarchy RowsHierarchy { get; }
        public CellsArea CellsArea { get; } = new CellsArea();
        public IComparer<GridCell> GridCellSortComparer { get; set; }

        // Appearance and behaviour settings of the designer, kept as set.
        public bool AllowAnimations { get; set; }
        public bool AllowCellMerge { get; set; }
        public bool AllowClipDrawing { get; set; }
        public bool AllowContextMenuColumnChooser { get; set; }
        public bool AllowContextMenuFiltering { get; set; }
        public bool AllowContextMenuGrouping { get; set; }
        public bool AllowContextMenuSorting { get; set; }
        public bool AllowCopyPaste { get; set; }
        public bool AllowDefaultContextMenu { get; set; }
        public bool AllowDragDropIndication { get; set; }
        public bool AllowHeaderItemHighlightOnCellSelection { get; set; }
        public bool AutoUpdateOnListChanged { get; set; }
        public bool BindingProgressEnabled { get; set; }
        public int BindingProgressSampleRate { get; set; }
        public Color BorderColor { get; set; }
        public bool EnableColumnChooser { get; set; }
        public bool EnableResizeToolTip { get; set; }
        public bool EnableToolTips { get; set; }
        public FilterDisplayMode FilterDisplayMode { get; set; }
        public DashStyle GridLinesDashStyle { get; set; }
        public GridLinesDisplayMode GridLinesDisplayMode { get; set; }
        public int HorizontalScroll { get; set; }
        public int HorizontalScrollBarLargeChange { get; set; }
        public int HorizontalScrollBarSmallChange { get; set; }
        public ImageList ImageList { get; set; }
        public DataGridLocalization Localization { get; set; }
        public bool MultipleSelectionEnabled { get; set; }
        public bool ScrollBarsEnabled { get; set; }
        public DashStyle SelectionBorderDashStyle { get; set; }
        public bool SelectionBorderEnabled { get; set; }
        public int SelectionBorderWidth { get; set; }
        public SELECTION_MODE SelectionMode { get; set; }
        public bool ShowBorder { get; set; }
        public int ToolTipDuration { get; set; }
        public int ToolTipShowDelay { get; set; }
        public int VerticalScroll { get; set; }
        public int VerticalScrollBarLargeChange { get; set; }
        public int VerticalScrollBarSmallChange { get; set; }
        public VIBlend.Utilities.VIBLEND_THEME VIBlendTheme { get; set; }
        public bool VirtualModeCellDefault { get; set; }

        /// <summary>Builds the hierarchies and cells from DataSource: a pivot when pivot fields are set, else one column
        /// per bound field and one row per record (under group rows when grouping is on).</summary>
        public void DataBind()
        {
            Clear();
            var table = (DataTable)dataSource;
            if (table != null)
            {
                if (BoundPivotRows.Count + BoundPivotColumns.Count + BoundPivotValues.Count > 0) BindPivot(table);
                else BindTable(table);
            }
            foreach (var i in RowsHierarchy.All().Concat(ColumnsHierarchy.All()).ToList())
                BindField?.Invoke(this, new BoundFieldEventArgs(i));
            UpdateView();
            BindingComplete?.Invoke(this, EventArgs.Empty);
        }

        private void BindTable(DataTable table)
        {
            var cols = BoundFields.Select(f => ColumnsHierarchy.Find(null, f, f.Text)).ToList();
            foreach (DataRow r in table.Rows)
            {
                HierarchyItem parent = null;
                if (GroupingEnabled)
                    foreach (var g in GroupingColumns) parent = RowsHierarchy.Find(parent, r[g.DataField], g.Text + ": " + r[g.DataField], false);
                var item = new HierarchyItem(RowsHierarchy, parent, r, "");
                (parent == null ? RowsHierarchy.Items.List : parent.Children).Add(item);
                for (int k = 0; k < cols.Count; k++) cells[(item, cols[k])] = r[BoundFields[k].DataField];
            }
        }

        private void BindPivot(DataTable table)
        {
            foreach (DataRow r in table.Rows)
                foreach (var v in BoundPivotValues)
                {
                    object x = r[v.DataField];
                    if (x == DBNull.Value) continue;
                    foreach (var ri in Targets(RowsHierarchy, BoundPivotRows, r, PivotValuesOnRows ? v : null))
                        foreach (var ci in Targets(ColumnsHierarchy, BoundPivotColumns, r, PivotValuesOnRows ? null : v))
                            if (!cells.TryGetValue((ri, ci), out object old) || Less(x, old)) cells[(ri, ci)] = x;
                }
        }

        /// <summary>The items a record counts in along one axis: every level of its path; on the values axis the value
        /// item under its leaf and under each upper level's summary item.</summary>
        private static List<HierarchyItem> Targets(Hierarchy h, List<BoundField> fields, DataRow r, BoundValueField value)
        {
            var path = new List<HierarchyItem>();
            HierarchyItem parent = null;
            foreach (var f in fields) path.Add(parent = h.Find(parent, r[f.DataField], null));
            if (value == null) return path.Count > 0 ? path : new List<HierarchyItem> { h.Find(null, h, "All") };
            if (path.Count == 0) return new List<HierarchyItem> { h.Find(null, value, value.Text) };
            return path.Select(p =>
            {
                if (p == parent) return h.Find(p, value, value.Text);
                if (p.SummaryItems.List.Count == 0) p.SummaryItems.List.Add(new HierarchyItem(h, p, h, "All"));
                return h.Find(p.SummaryItems.List[0], value, value.Text);
            }).ToList();
        }

        private static bool Less(object a, object b) =>
            IsNumber(a) && IsNumber(b) ? Convert.ToDouble(a) < Convert.ToDouble(b) : string.CompareOrdinal(a.ToString(), b.ToString()) < 0;

        internal static bool IsNumber(object v) =>
            v is IConvertible c && c.GetTypeCode() >= TypeCode.SByte && c.GetTypeCode() <= TypeCode.Decimal;

        private void Clear()
        {
            cells.Clear();
            RowsHierarchy.Items.List.Clear();
            ColumnsHierarchy.Items.List.Clear();
            sortedBy = null;
        }

        internal object Cell(HierarchyItem row, HierarchyItem column) => cells.TryGetValue((row, column), out object v) ? v : null;

        internal string CellText(HierarchyItem row, HierarchyItem column)
        {
            object v = Cell(row, column);
            if (v == null || v == DBNull.Value) return "";
            return column.CellsFormatString != null ? string.Format(column.CellsFormatString, v) : Convert.ToString(v);
        }

        internal static IEnumerable<string> Path(HierarchyItem c) => c.Parent == null ? new[] { c.Caption } : Path(c.Parent).Concat(new[] { c.Caption });

        /// <summary>The first column carries the row captions; it shows with the rows hierarchy or with group rows.</summary>
        internal bool LeadShown => RowsHierarchy.Visible || RowsHierarchy.Items.List.Any(i => i.Children.Count > 0);
        internal int LeadWidth => LeadShown && view.Columns.Count > 0 ? view.Columns[0].Width : 0;

        internal void UpdateView()
        {
            view.Rows.Clear();
            view.Columns.Clear();
            ShownColumns = ColumnsHierarchy.Shown(true, PivotColumnsTotalsEnabled).ToList();
            ShownRows = RowsHierarchy.Shown(false, PivotRowsTotalsEnabled).ToList();
            view.Columns.Add(new DataGridViewTextBoxColumn { AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells, Frozen = true, FillWeight = 1, SortMode = DataGridViewColumnSortMode.NotSortable });
            foreach (var c in ShownColumns)
            {
                var col = new DataGridViewTextBoxColumn { HeaderText = string.Join("\n", Path(c)), FillWeight = 1, SortMode = DataGridViewColumnSortMode.NotSortable };
                col.DefaultCellStyle.Alignment = (DataGridViewContentAlignment)c.CellsTextAlignment;
                view.Columns.Add(col);
            }
            int lines = ShownColumns.Count == 0 ? 1 : ShownColumns.Max(c => c.Depth + 1);
            view.ColumnHeadersHeight = lines * (view.ColumnHeadersDefaultCellStyle.Font ?? Font).Height + 8;
            var rows = new List<DataGridViewRow>();
            foreach (var r in ShownRows)
            {
                var row = new DataGridViewRow();
                row.CreateCells(view, new object[] { new string(' ', 3 * r.Depth) + r.Caption }.Concat(ShownColumns.Select(c => CellText(r, c))).ToArray());
                if (r.Children.Count > 0) row.DefaultCellStyle.BackColor = SystemColors.ControlLight;
                rows.Add(row);
            }
            view.Rows.AddRange(rows.ToArray());
            ApplyWidths();
            ApplyVisibility();
        }

        internal void ApplyWidths()
        {
            for (int k = 0; k < ShownColumns.Count && k + 1 < view.Columns.Count; k++)
                view.Columns[k + 1].Width = Math.Max(view.Columns[k + 1].MinimumWidth, ShownColumns[k].Width);
        }

        internal void ApplyVisibility()
        {
            view.ColumnHeadersVisible = ColumnsHierarchy.Visible;
            if (view.Columns.Count > 0) view.Columns[0].Visible = LeadShown;
        }
    }
}
