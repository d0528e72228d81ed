// A stand-in for DevExpress.XtraGrid: GridControl hosts each GridView's DataGridView; a level node with a
// relation name shows the focused master row's child rows in a second grid below the first.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Menu;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid {
    public class GridLevelNode {
        public BaseView LevelTemplate { get; set; }
        public string RelationName { get; set; }
        public ItemList<GridLevelNode> Nodes { get; } = new ItemList<GridLevelNode>();
    }

    public class GridControl : UserControl, ISupportInitialize {
        private object dataSource;
        private string dataMember = "";
        private BaseView mainView;
        private bool initializing;

        public object DataSource { get => dataSource; set { dataSource = value; Rebind(); } }
        public string DataMember { get => dataMember; set { dataMember = value ?? ""; Rebind(); } }
        public BaseView MainView { get => mainView; set { mainView = value; if (value != null) value.GridControl = this; Rebind(); } }
        public ItemList<BaseView> ViewCollection { get; } = new ItemList<BaseView>();
        public GridLevelNode LevelTree { get; } = new GridLevelNode();
        public ItemList<RepositoryItem> RepositoryItems { get; } = new ItemList<RepositoryItem>();
        /// <summary>
        /// UseEmbeddedNavigator is only stored, and setting it true shows no record navigator.
        /// DevExpress shows its navigator below the grid.
        /// </summary>
        public bool UseEmbeddedNavigator { get; set; }

        public void BeginInit() => initializing = true;
        public void EndInit() { initializing = false; Rebind(); }

        private void Rebind() {
            if (initializing || !(mainView is GridView master)) return;
            Controls.Clear();
            if (dataSource == null) { master.AddTo(Controls); master.Bind(null); return; }
            var masterSource = dataSource is BindingSource bs && dataMember.Length == 0 ? bs : new BindingSource(dataSource, dataMember);
            master.Bind(masterSource);
            // Only the first node with a GridView template and a relation name is used, and that
            // node's own Nodes are ignored. The detail rows follow the focused master row in the
            // lower pane, while in DevExpress they open under expandable master rows.
            var detail = LevelTree.Nodes.FirstOrDefault(n => n.LevelTemplate is GridView && !string.IsNullOrEmpty(n.RelationName));
            if (detail == null) { master.AddTo(Controls); return; }
            var split = new SplitContainer { Dock = DockStyle.Fill, Orientation = Orientation.Horizontal };
            master.AddTo(split.Panel1.Controls);
            var detailView = (GridView)detail.LevelTemplate;
            detailView.GridControl = this;
            split.Panel2.Controls.Add(detailView.Grid);
            Controls.Add(split);
            detailView.Bind(new BindingSource(masterSource, detail.RelationName));
        }
    }
}

namespace DevExpress.XtraGrid.Columns {
    public class OptionsColumn {
        public bool AllowEdit { get; set; } = true;
        public bool ReadOnly { get; set; }
    }

    public class GridColumn : Component {
        public string Caption { get; set; }
        public string FieldName { get; set; }
        public string Name { get; set; }
        public bool Visible { get; set; }
        public int VisibleIndex { get; set; } = -1;
        public int Width { get; set; } = 75;
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        internal bool Shown => Visible || VisibleIndex >= 0;
    }
}

namespace DevExpress.XtraGrid.Views.Base {
    public class BaseView : Component, ISupportInitialize {
        public GridControl GridControl { get; set; }
        public string Name { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace DevExpress.XtraGrid.Views.Grid {
    public enum GridMenuType { User, Summary, Column, Group, Row }
    public enum NewItemRowPosition { None, Top, Bottom }

    public class GridMenuEventArgs : EventArgs {
        public GridMenuEventArgs(GridMenuType menuType) { MenuType = menuType; }
        public GridMenuType MenuType { get; }
        public DXPopupMenu Menu { get; } = new DXPopupMenu();
    }
    public delegate void GridMenuEventHandler(object sender, GridMenuEventArgs e);

    public class InitNewRowEventArgs : EventArgs {
        public InitNewRowEventArgs(int rowHandle) { RowHandle = rowHandle; }
        public int RowHandle { get; }
    }
    public delegate void InitNewRowEventHandler(object sender, InitNewRowEventArgs e);

    public class GridHitInfo {
        public bool InRow { get; internal set; }
    }

    public class GridOptionsBehavior {
        internal Action Changed;
        private bool editable = true;
        public bool Editable { get => editable; set { editable = value; Changed?.Invoke(); } }
    }

    public class GridOptionsView {
        internal Action Changed;
        private bool showIndicator = true;
        private NewItemRowPosition newItemRowPosition;
        /// <summary>
        /// Of these flags only ShowIndicator and NewItemRowPosition reach the DataGridView, through
        /// ApplyOptions. The rest are stored and have no effect, so for example no group panel
        /// appears although DevExpress shows one when ShowGroupPanel is true.
        /// </summary>
        public bool ShowAutoFilterRow { get; set; }
        public bool ShowGroupPanel { get; set; } = true;
        public bool ShowIndicator { get => showIndicator; set { showIndicator = value; Changed?.Invoke(); } }
        public bool ShowVertLines { get; set; } = true;
        public bool ShowPreviewLines { get; set; } = true;
        public bool ShowDetailButtons { get; set; } = true;
        public NewItemRowPosition NewItemRowPosition { get => newItemRowPosition; set { newItemRowPosition = value; Changed?.Invoke(); } }
    }

    public class GridOptionsDetail { public bool ShowDetailTabs { get; set; } = true; }
    public class GridOptionsNavigation { public bool AutoFocusNewRow { get; set; } }

    public class GridView : BaseView {
        internal readonly DataGridView Grid = new DataGridView {
            Dock = DockStyle.Fill, AutoGenerateColumns = false, AllowUserToDeleteRows = false,
            SelectionMode = DataGridViewSelectionMode.FullRowSelect, MultiSelect = false, BackgroundColor = SystemColors.Window
        };

        public GridView() {
            OptionsBehavior.Changed = OptionsView.Changed = ApplyOptions;
            ApplyOptions();
            Grid.MouseDoubleClick += (s, e) => DoubleClick?.Invoke(this, e);
            Grid.CellMouseClick += Grid_CellMouseClick;
            // The handle given is the DataGridView index of the row the user just added, one less
            // than the index of the new placeholder row, so SetRowCellValue can write into that
            // row. DevExpress passes its special new-item-row handle instead.
            Grid.UserAddedRow += (s, e) => InitNewRow?.Invoke(this, new InitNewRowEventArgs(e.Row.Index - 1));
            Grid.CurrentCellDirtyStateChanged += (s, e) => {
                if (Grid.CurrentCell is DataGridViewCheckBoxCell) Grid.CommitEdit(DataGridViewDataErrorContexts.Commit);
            };
            // Leaving the grid posts the row being edited to its DataRow, as the grid does before a dialog saves.
            Grid.Leave += (s, e) => PostEditor();
            Grid.DataError += (s, e) => e.ThrowException = false;
        }

        public ItemList<GridColumn> Columns { get; } = new ItemList<GridColumn>();
        public GridOptionsBehavior OptionsBehavior { get; } = new GridOptionsBehavior();
        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridOptionsDetail OptionsDetail { get; } = new GridOptionsDetail();
        public GridOptionsNavigation OptionsNavigation { get; } = new GridOptionsNavigation();

        public event EventHandler DoubleClick;
        public event GridMenuEventHandler ShowGridMenu;
        public event InitNewRowEventHandler InitNewRow;

        private void ApplyOptions() {
            Grid.ReadOnly = !OptionsBehavior.Editable;
            Grid.AllowUserToAddRows = OptionsBehavior.Editable && OptionsView.NewItemRowPosition != NewItemRowPosition.None;
            Grid.RowHeadersVisible = OptionsView.ShowIndicator;
        }

        internal void Bind(object source) {
            Grid.DataSource = null;
            Grid.Columns.Clear();
            if (source == null) return;
            PropertyDescriptorCollection props = ListBindingHelper.GetListItemProperties(source);
            Grid.AutoGenerateColumns = Columns.Count == 0;
            foreach (var c in Columns.Where(c => c.Shown).OrderBy(c => c.VisibleIndex < 0 ? int.MaxValue : c.VisibleIndex)) {
                Type type = props.Find(c.FieldName, true)?.PropertyType;
                DataGridViewColumn col = type == typeof(bool) ? (DataGridViewColumn)new DataGridViewCheckBoxColumn() : new DataGridViewTextBoxColumn();
                col.DataPropertyName = c.FieldName;
                col.Name = c.Name ?? c.FieldName;
                col.HeaderText = c.Caption ?? c.FieldName;
                col.Width = c.Width;
                col.ReadOnly = !c.OptionsColumn.AllowEdit || c.OptionsColumn.ReadOnly;
                if (c.DisplayFormat.FormatType != FormatType.None) col.DefaultCellStyle.Format = c.DisplayFormat.FormatString;
                Grid.Columns.Add(col);
            }
            Grid.DataSource = source;
        }

        // The auto-filter row: a box above the grid; only rows with its text in a shown column stay listed (the
        // filter is added to the list's own filter).
        internal void AddTo(Control.ControlCollection controls) {
            controls.Add(Grid);
            if (!OptionsView.ShowAutoFilterRow) return;
            // This one box filters across all shown columns at once, whereas each cell of
            // DevExpress's filter row filters only its own column.
            var filter = new TextBox { Dock = DockStyle.Top };
            string baseFilter = null;
            filter.TextChanged += (s, e) => {
                if (!(Grid.DataSource is BindingSource bs)) return;
                if (baseFilter == null) baseFilter = bs.Filter ?? "";
                string text = filter.Text.Trim().Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]");
                string mine = string.Join(" OR ", Grid.Columns.Cast<DataGridViewColumn>().Where(c => c.Visible && c.DataPropertyName.Length > 0)
                    .Select(c => "Convert([" + c.DataPropertyName + "], 'System.String') LIKE '%" + text + "%'"));
                bs.Filter = text.Length == 0 || mine.Length == 0 ? baseFilter : baseFilter.Length == 0 ? mine : "(" + baseFilter + ") AND (" + mine + ")";
            };
            controls.Add(filter);
        }

        internal void PostEditor() {
            Grid.EndEdit();
            if (Grid.DataSource != null && Grid.BindingContext?[Grid.DataSource, Grid.DataMember] is CurrencyManager cm)
                cm.EndCurrentEdit();
        }

        public DataRow GetFocusedDataRow() => (Grid.CurrentRow?.DataBoundItem as DataRowView)?.Row;

        public void SetRowCellValue(int rowHandle, string fieldName, object value) {
            if (rowHandle < 0 || rowHandle >= Grid.Rows.Count) return;
            if (Grid.Rows[rowHandle].DataBoundItem is DataRowView drv) drv[fieldName] = value;
        }

        public GridHitInfo CalcHitInfo(Point pt) {
            var hit = Grid.HitTest(pt.X, pt.Y);
            bool onRow = hit.RowIndex >= 0 && (hit.Type == DataGridViewHitTestType.Cell || hit.Type == DataGridViewHitTestType.RowHeader);
            return new GridHitInfo { InRow = onRow && !Grid.Rows[hit.RowIndex].IsNewRow };
        }

        private void Grid_CellMouseClick(object sender, DataGridViewCellMouseEventArgs e) {
            if (e.Button != MouseButtons.Right || e.RowIndex < 0 || Grid.Rows[e.RowIndex].IsNewRow) return;
            int col = e.ColumnIndex >= 0 ? e.ColumnIndex : 0;
            if (Grid.ColumnCount > 0) Grid.CurrentCell = Grid[col, e.RowIndex];
            // Only a right click on a data row raises ShowGridMenu, and always with
            // GridMenuType.Row. DevExpress also raises it for column headers, the group panel and
            // the footer, each with its own menu type.
            var args = new GridMenuEventArgs(GridMenuType.Row);
            ShowGridMenu?.Invoke(this, args);
            if (args.Menu.Items.Count == 0) return;
            var menu = new ContextMenuStrip();
            foreach (var item in args.Menu.Items) {
                if (item.BeginGroup && menu.Items.Count > 0) menu.Items.Add(new ToolStripSeparator());
                var click = item.Click;
                menu.Items.Add(item.Caption, null, (s, a) => click?.Invoke(item, a));
            }
            var cell = Grid.GetCellDisplayRectangle(col, e.RowIndex, false);
            menu.Show(Grid, new Point(cell.X + e.X, cell.Y + e.Y));
        }
    }
}
