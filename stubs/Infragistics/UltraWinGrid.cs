// Stands in for the Infragistics UltraWinGrid control: an UltraGrid is a DataGridView bound to its own
// DataView of the DataSource table; the band's column filters become that view's RowFilter.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Text;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
    public delegate void InitializeRowEventHandler(object sender, InitializeRowEventArgs e);

    public class InitializeRowEventArgs : EventArgs
    {
        internal InitializeRowEventArgs(UltraGridRow row) { Row = row; }

        public UltraGridRow Row { get; }
    }

    public enum FilterComparisionOperator { Equals }

    public class UltraGrid : Control
    {
        internal readonly DataGridView view = new DataGridView();
        internal readonly Label header = new Label();
        object dataSource;
        string dataMember = "";
        DataView data;
        readonly ConditionalWeakTable<DataRow, Appearance> appearances = new ConditionalWeakTable<DataRow, Appearance>();

        public UltraGrid()
        {
            view.Dock = DockStyle.Fill;
            view.ReadOnly = true;
            view.AllowUserToAddRows = false;
            view.AllowUserToDeleteRows = false;
            view.AllowUserToOrderColumns = true;
            view.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            view.RowHeadersVisible = false;
            // Its own binding context binds at once, whether or not the grid is on a form yet.
            view.BindingContext = new BindingContext();
            view.CellFormatting += PaintAppearance;
            header.Dock = DockStyle.Top;
            header.Visible = false;
            header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            Controls.Add(view);
            Controls.Add(header);
            DisplayLayout = new UltraGridLayout(this);
        }

        public object DataSource { get => dataSource; set { dataSource = value; Bind(); } }

        public string DataMember { get => dataMember; set { dataMember = value ?? ""; Bind(); } }

        public UltraGridLayout DisplayLayout { get; }

        /// <summary>The rows shown, that is the table rows passing the filters, in display order.</summary>
        public RowsCollection Rows => new RowsCollection(this);

        public SelectedItems Selected => new SelectedItems(this);

        public UltraGridRow ActiveRow => view.CurrentRow == null ? null : RowAt(view.CurrentRow.Index);

        public event InitializeRowEventHandler InitializeRow;

        protected override void OnContextMenuChanged(EventArgs e)
        {
            base.OnContextMenuChanged(e);
            view.ContextMenu = ContextMenu;
        }

        /// <summary>The row shown at a position; it keeps its data row when the rows shown change.</summary>
        internal UltraGridRow RowAt(int index) => new UltraGridRow(this, ((DataRowView)view.Rows[index].DataBoundItem).Row);

        /// <summary>Where a data row is shown now, or -1.</summary>
        internal int IndexOf(DataRow row)
        {
            for (int i = 0; data != null && i < data.Count; i++)
                if (data[i].Row == row) return i;
            return -1;
        }

        internal Appearance AppearanceOf(DataRow row) =>
            appearances.GetValue(row, r => new Appearance(view.Invalidate));

        void PaintAppearance(object sender, DataGridViewCellFormattingEventArgs e)
        {
            if (e.RowIndex < 0 || e.RowIndex >= view.Rows.Count) return;
            if (!(view.Rows[e.RowIndex].DataBoundItem is DataRowView item) || !appearances.TryGetValue(item.Row, out var appearance)) return;
            if (!appearance.BackColor.IsEmpty) e.CellStyle.BackColor = appearance.BackColor;
            if (!appearance.ForeColor.IsEmpty) e.CellStyle.ForeColor = appearance.ForeColor;
        }

        void Bind()
        {
            DataTable table = dataSource as DataTable;
            if (dataSource is DataSet set && set.Tables.Contains(dataMember)) table = set.Tables[dataMember];
            if (data != null) data.ListChanged -= DataChanged;
            data = table == null ? null : new DataView(table);
            view.DataSource = data;
            if (data == null) return;
            ApplyFilter();
            data.ListChanged += DataChanged;
            InitializeAll();
        }

        /// <summary>Raises InitializeRow for rows that came into view or whose data changed.</summary>
        void DataChanged(object sender, ListChangedEventArgs e)
        {
            switch (e.ListChangedType)
            {
                case ListChangedType.Reset: InitializeAll(); break;
                case ListChangedType.ItemAdded:
                case ListChangedType.ItemChanged:
                case ListChangedType.ItemMoved: RaiseInitializeRow(e.NewIndex); break;
            }
        }

        void InitializeAll()
        {
            for (int i = 0; i < view.Rows.Count; i++) RaiseInitializeRow(i);
        }

        void RaiseInitializeRow(int index)
        {
            if (InitializeRow != null && index >= 0 && index < view.Rows.Count)
                InitializeRow(this, new InitializeRowEventArgs(RowAt(index)));
        }

        internal void ApplyFilter()
        {
            if (data != null) data.RowFilter = DisplayLayout.Bands[0].ColumnFilters.Expression(data.Table);
        }
    }

    public class UltraGridLayout
    {
        readonly UltraGrid grid;
        List<Tuple<string, int, int>> loaded;
        DataGridViewColumn loadedOnto;

        internal UltraGridLayout(UltraGrid grid)
        {
            this.grid = grid;
            Bands = new BandsCollection(new UltraGridBand(grid));
            // Mono makes a grid's columns anew when it is first shown: the loaded layout is applied to them again.
            grid.view.DataBindingComplete += (sender, e) => { if (grid.view.Columns.Count > 0 && grid.view.Columns[0] != loadedOnto) Apply(); };
        }

        public BandsCollection Bands { get; }

        /// <summary>Writes the column order and widths: a count, then name, display index and width per column.</summary>
        public void Save(Stream stream)
        {
            using (var writer = new BinaryWriter(stream, Encoding.UTF8, true))
            {
                writer.Write(grid.view.Columns.Count);
                foreach (DataGridViewColumn column in grid.view.Columns)
                {
                    writer.Write(column.Name);
                    writer.Write(column.DisplayIndex);
                    writer.Write(column.Width);
                }
            }
        }

        /// <summary>Reads what Save wrote and applies it to the columns of those names that the grid has.</summary>
        public void Load(Stream stream)
        {
            var saved = new List<Tuple<string, int, int>>();
            using (var reader = new BinaryReader(stream, Encoding.UTF8, true))
            {
                for (int count = reader.ReadInt32(); count > 0; count--)
                    saved.Add(Tuple.Create(reader.ReadString(), reader.ReadInt32(), reader.ReadInt32()));
            }
            loaded = saved;
            Apply();
        }

        void Apply()
        {
            if (loaded == null) return;
            // Each column in saved order goes to the end. Mono re-sorts on the value set and renumbers,
            // so only Count (past the last) moves a column there without a tie; .NET wants Count - 1.
            var columns = grid.view.Columns;
            if (columns.Count > 0) loadedOnto = columns[0];
            int end = Type.GetType("Mono.Runtime") != null ? columns.Count : columns.Count - 1;
            foreach (var entry in loaded.OrderBy(e => e.Item2))
            {
                if (!columns.Contains(entry.Item1)) continue;
                columns[entry.Item1].Width = entry.Item3;
                columns[entry.Item1].DisplayIndex = end;
            }
        }
    }

    public class BandsCollection
    {
        readonly UltraGridBand band;

        internal BandsCollection(UltraGridBand band) { this.band = band; }

        /// <summary>A grid on one table has the one band, 0.</summary>
        public UltraGridBand this[int index] => index == 0 ? band : throw new ArgumentOutOfRangeException(nameof(index));
    }

    public class UltraGridBand
    {
        readonly UltraGrid grid;
        bool headerVisible;

        internal UltraGridBand(UltraGrid grid)
        {
            this.grid = grid;
            ColumnFilters = new ColumnFiltersCollection(grid);
            Header = new HeaderBase(grid.header);
        }

        public ColumnFiltersCollection ColumnFilters { get; }

        public HeaderBase Header { get; }

        /// <summary>Shows the band header (its Caption) above the rows.</summary>
        public bool HeaderVisible { get => headerVisible; set => grid.header.Visible = headerVisible = value; }
    }

    public class HeaderBase
    {
        readonly Label label;

        internal HeaderBase(Label label) { this.label = label; }

        public string Caption { get => label.Text; set => label.Text = value; }
    }

    public class ColumnFiltersCollection
    {
        readonly UltraGrid grid;
        readonly Dictionary<string, ColumnFilter> filters = new Dictionary<string, ColumnFilter>(StringComparer.OrdinalIgnoreCase);

        internal ColumnFiltersCollection(UltraGrid grid) { this.grid = grid; }

        public ColumnFilter this[string key]
        {
            get
            {
                if (!filters.TryGetValue(key, out var filter)) filters[key] = filter = new ColumnFilter(grid, key);
                return filter;
            }
        }

        /// <summary>The RowFilter for all conditions, joined by AND; values take the column's type.</summary>
        internal string Expression(DataTable table)
        {
            var parts = new List<string>();
            foreach (var filter in filters.Values)
            {
                var column = table.Columns[filter.Key];
                string name = "[" + filter.Key.Replace("\\", "\\\\").Replace("]", "\\]") + "]";
                foreach (object value in filter.FilterConditions.values)
                {
                    string literal = Literal(value, column?.DataType);
                    parts.Add(literal == null ? name + " IS NULL" : name + " = " + literal);
                }
            }
            return string.Join(" AND ", parts);
        }

        static string Literal(object value, Type type)
        {
            if (value == null || value is DBNull) return null;
            if (type != null && !type.IsInstanceOfType(value))
            {
                if (type == typeof(bool) && value is string text && double.TryParse(text, out double number)) value = number != 0;
                else value = Convert.ChangeType(value, type, CultureInfo.CurrentCulture);
            }
            switch (value)
            {
                case string s: return "'" + s.Replace("'", "''") + "'";
                case bool b: return b ? "true" : "false";
                case DateTime d: return "#" + d.ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture) + "#";
                default: return Convert.ToString(value, CultureInfo.InvariantCulture);
            }
        }
    }

    public class ColumnFilter
    {
        internal ColumnFilter(UltraGrid grid, string key)
        {
            Key = key;
            FilterConditions = new FilterConditionsCollection(grid);
        }

        internal string Key { get; }

        public FilterConditionsCollection FilterConditions { get; }
    }

    public class FilterConditionsCollection
    {
        readonly UltraGrid grid;
        internal readonly List<object> values = new List<object>();

        internal FilterConditionsCollection(UltraGrid grid) { this.grid = grid; }

        public int Count => values.Count;

        /// <summary>Keeps the rows whose cell equals value (the only operator the stand-in has).</summary>
        public void Add(FilterComparisionOperator comparisionOperator, object value)
        {
            values.Add(value);
            grid.ApplyFilter();
        }

        public void Clear()
        {
            values.Clear();
            grid.ApplyFilter();
        }
    }

    public class RowsCollection
    {
        readonly UltraGrid grid;

        internal RowsCollection(UltraGrid grid) { this.grid = grid; }

        public int Count => grid.view.Rows.Count;

        public UltraGridRow this[int index] => grid.RowAt(index);
    }

    public class SelectedItems
    {
        readonly UltraGrid grid;

        internal SelectedItems(UltraGrid grid) { this.grid = grid; }

        /// <summary>The rows selected at the time of the call, top to bottom.</summary>
        public SelectedRowsCollection Rows =>
            new SelectedRowsCollection(grid.view.SelectedRows.Cast<DataGridViewRow>().Select(r => r.Index).OrderBy(i => i).Select(grid.RowAt).ToList());
    }

    public class SelectedRowsCollection : IEnumerable<UltraGridRow>
    {
        readonly List<UltraGridRow> rows;

        internal SelectedRowsCollection(List<UltraGridRow> rows) { this.rows = rows; }

        public int Count => rows.Count;

        public IEnumerator<UltraGridRow> GetEnumerator() => rows.GetEnumerator();

        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    /// <summary>A grid row, tied to its data row.</summary>
    public class UltraGridRow
    {
        readonly UltraGrid grid;
        readonly DataRow row;

        internal UltraGridRow(UltraGrid grid, DataRow row)
        {
            this.grid = grid;
            this.row = row;
        }

        public CellsCollection Cells => new CellsCollection(row);

        /// <summary>The row's colours, kept with its data row and painted over the grid's own.</summary>
        public Appearance Appearance => grid.AppearanceOf(row);

        /// <summary>Makes this the active row (the grid's current row).</summary>
        public void Activate()
        {
            int index = grid.IndexOf(row);
            if (index < 0) return;
            var cell = grid.view.Rows[index].Cells.Cast<DataGridViewCell>().FirstOrDefault(c => c.Visible);
            if (cell != null) grid.view.CurrentCell = cell;
        }
    }

    public class CellsCollection
    {
        readonly DataRow row;

        internal CellsCollection(DataRow row) { this.row = row; }

        public UltraGridCell this[string key] => new UltraGridCell(row, key);
    }

    public class UltraGridCell
    {
        readonly DataRow row;
        readonly string key;

        internal UltraGridCell(DataRow row, string key)
        {
            this.row = row;
            this.key = key;
        }

        public object Value => row[key];

        public string Text => Convert.ToString(Value, CultureInfo.CurrentCulture);
    }
}
