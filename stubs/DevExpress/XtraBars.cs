// A stand-in for DevExpress.XtraBars (bars, docking, tabbed MDI) and DevExpress.XtraTreeList: the bar manager
// builds a MenuStrip/ToolStrip/StatusStrip from its bars when its initialisation ends; a dock panel is a docked
// Panel with a caption; the tree list is a TreeView whose nodes keep their column values.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraBars {
    public enum BarDockStyle { None, Left, Top, Right, Bottom, Standalone }
    [Flags] public enum BarCanDockStyle { None = 0, Floating = 1, Left = 2, Top = 4, Right = 8, Bottom = 16, Standalone = 32, All = 63 }
    public enum BarItemVisibility { Always, Never, OnlyInCustomizing, OnlyInRuntime }

    public class ItemClickEventArgs : EventArgs {
        public ItemClickEventArgs(BarItem item) { Item = item; }
        public BarItem Item { get; }
    }
    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    public class LinkPersistInfo {
        public LinkPersistInfo(BarItem item) : this(item, false) { }
        public LinkPersistInfo(BarItem item, bool beginGroup) { Item = item; BeginGroup = beginGroup; }
        public BarItem Item { get; }
        public bool BeginGroup { get; }
    }

    public class BarItem : Component {
        private bool enabled = true;
        internal readonly List<ToolStripItem> Shown = new List<ToolStripItem>();
        /// <summary>
        /// A Caption or Hint set after the bar manager's EndInit never reaches the tool strip items
        /// already built; only Enabled is passed on to them. Real bar item links follow such
        /// changes.
        /// </summary>
        public string Caption { get; set; }
        public int Id { get; set; }
        public string Name { get; set; }
        public string Hint { get; set; }
        public string Description { get; set; }
        public BarItemVisibility Visibility { get; set; }
        public bool Enabled { get => enabled; set { enabled = value; Shown.ForEach(t => t.Enabled = value); } }
        public event ItemClickEventHandler ItemClick;
        public void PerformClick() => ItemClick?.Invoke(this, new ItemClickEventArgs(this));
    }

    public class BarButtonItem : BarItem { }
    public class BarToolbarsListItem : BarItem { }
    public class BarMdiChildrenListItem : BarItem { }

    public class BarSubItem : BarItem {
        public ItemList<LinkPersistInfo> LinksPersistInfo { get; } = new ItemList<LinkPersistInfo>();
    }

    public class BarOptions {
        public bool AllowQuickCustomization { get; set; } = true;
        public bool DisableCustomization { get; set; }
        public bool DisableClose { get; set; }
        public bool DrawDragBorder { get; set; } = true;
        public bool MultiLine { get; set; }
        public bool UseWholeRow { get; set; }
    }

    public class Bar {
        public string BarName { get; set; }
        public int DockCol { get; set; }
        public int DockRow { get; set; }
        public BarDockStyle DockStyle { get; set; }
        public BarCanDockStyle CanDockStyle { get; set; } = BarCanDockStyle.All;
        public string Text { get; set; }
        public bool Visible { get; set; } = true;
        public ItemList<LinkPersistInfo> LinksPersistInfo { get; } = new ItemList<LinkPersistInfo>();
        public BarOptions OptionsBar { get; } = new BarOptions();
    }

    public class BarDockControl : Control {
        public BarDockControl() { Size = Size.Empty; }
    }

    public class BarPropertiesBar { public bool AllowLinkLighting { get; set; } = true; }

    public class BarAndDockingController : Component, ISupportInitialize {
        public BarAndDockingController() { }
        public BarAndDockingController(IContainer container) { container.Add(this); }
        public BarPropertiesBar PropertiesBar { get; } = new BarPropertiesBar();
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class BarManager : Component, ISupportInitialize {
        public BarManager() { }
        public BarManager(IContainer container) { container.Add(this); }
        public ItemList<Bar> Bars { get; } = new ItemList<Bar>();
        public ItemList<BarItem> Items { get; } = new ItemList<BarItem>();
        public List<BarDockControl> DockControls { get; } = new List<BarDockControl>();
        public BarAndDockingController Controller { get; set; }
        public Docking.DockManager DockManager { get; set; }
        public Control Form { get; set; }
        public Bar MainMenu { get; set; }
        public Bar StatusBar { get; set; }
        public int MaxItemId { get; set; }

        public void BeginInit() { }

        public void EndInit() {
            if (Form == null) return;
            foreach (var bar in Bars.Where(b => b.Visible)) {
                ToolStrip strip = bar == MainMenu ? new MenuStrip() : bar == StatusBar ? new StatusStrip() : new ToolStrip();
                // Bars docked Left, Right or Standalone end up at the top, and DockRow and DockCol
                // are ignored, whereas the real bar manager docks bars at each edge.
                strip.Dock = bar.DockStyle == BarDockStyle.Bottom ? DockStyle.Bottom : DockStyle.Top;
                strip.Text = bar.Text;
                AddLinks(strip.Items, bar.LinksPersistInfo, strip, bar == MainMenu, null);
                Form.Controls.Add(strip);
                if (strip is MenuStrip menu && Form is Form f) f.MainMenuStrip = menu;
            }
        }

        private void AddLinks(ToolStripItemCollection target, IEnumerable<LinkPersistInfo> links, ToolStrip strip, bool menu, ToolStripMenuItem parent) {
            foreach (var link in links.Where(l => l.Item.Visibility != BarItemVisibility.Never)) {
                if (link.BeginGroup && target.Count > 0) target.Add(new ToolStripSeparator());
                var item = link.Item;
                // Instead of listing the MDI children in place as the real item does, the
                // enclosing submenu becomes the menu strip's window list. A top-level link has no
                // parent, so it sets that list to null.
                if (item is BarMdiChildrenListItem && strip is MenuStrip ms) {
                    ms.MdiWindowListItem = parent;
                    continue;
                }
                // A BarToolbarsListItem becomes a plain item with no entries here, unlike the real
                // item, which lists the toolbars.
                ToolStripItem shown = menu || item is BarSubItem ? new ToolStripMenuItem(item.Caption) : (ToolStripItem)new ToolStripButton(item.Caption);
                shown.Name = item.Name;
                shown.Enabled = item.Enabled;
                shown.ToolTipText = item.Hint;
                item.Shown.Add(shown);
                if (item is BarSubItem sub) AddLinks(((ToolStripMenuItem)shown).DropDownItems, sub.LinksPersistInfo, strip, true, (ToolStripMenuItem)shown);
                else shown.Click += (s, e) => item.PerformClick();
                target.Add(shown);
            }
        }
    }
}

namespace DevExpress.XtraBars.Docking {
    public enum DockingStyle { Float, Top, Bottom, Left, Right, Fill }

    public class ControlContainer : Panel { }

    public class DockPanel : Panel {
        private DockingStyle dock;
        private readonly Label caption = new Label { Dock = DockStyle.Top, Height = 22, TextAlign = ContentAlignment.MiddleLeft, BackColor = SystemColors.ActiveCaption, ForeColor = SystemColors.ActiveCaptionText };
        public DockPanel() { Controls.Add(caption); }
        public Guid ID { get; set; }
        public new DockingStyle Dock {
            get => dock;
            set {
                dock = value;
                // Float maps to DockStyle.None, so the panel stays inside its parent rather than
                // opening in a window of its own as in the real library.
                base.Dock = value == DockingStyle.Left ? DockStyle.Left : value == DockingStyle.Right ? DockStyle.Right : value == DockingStyle.Top ? DockStyle.Top
                    : value == DockingStyle.Bottom ? DockStyle.Bottom : value == DockingStyle.Fill ? DockStyle.Fill : DockStyle.None;
            }
        }
        public override string Text { get => base.Text; set { base.Text = value; caption.Text = value; } }
        protected override void OnControlAdded(ControlEventArgs e) {
            base.OnControlAdded(e);
            if (e.Control is ControlContainer) { e.Control.Dock = DockStyle.Fill; e.Control.BringToFront(); }
        }
    }

    public class DockManager : Component, ISupportInitialize {
        public DockManager() { }
        public DockManager(IContainer container) { container.Add(this); }
        public BarAndDockingController Controller { get; set; }
        public ContainerControl Form { get; set; }
        public ItemList<DockPanel> RootPanels { get; } = new ItemList<DockPanel>();
        public List<string> TopZIndexControls { get; } = new List<string>();
        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace DevExpress.XtraTabbedMdi {
    // The forms turn the tabbed view off at run time (MdiParent = null); the children are plain MDI windows.
    public class XtraTabbedMdiManager : Component, ISupportInitialize {
        public XtraTabbedMdiManager() { }
        public XtraTabbedMdiManager(IContainer container) { container.Add(this); }
        public XtraBars.BarAndDockingController Controller { get; set; }
        public Form MdiParent { get; set; }
        public Utils.ToolTipController ToolTipController { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace DevExpress.XtraTreeList {
    using DevExpress.XtraTreeList.Columns;
    using DevExpress.XtraTreeList.Nodes;

    public class TreeListOptionsBehavior { public bool Editable { get; set; } = true; }

    public class TreeList : TreeView, ISupportInitialize {
        public TreeList() { HideSelection = false; Nodes = new TreeListNodes(base.Nodes); }
        public ItemList<TreeListColumn> Columns { get; } = new ItemList<TreeListColumn>();
        public TreeListOptionsBehavior OptionsBehavior { get; } = new TreeListOptionsBehavior();
        public new TreeListNodes Nodes { get; }
        public void BeginInit() { }
        public void EndInit() { }
        public void BeginUnboundLoad() => BeginUpdate();
        public void EndUnboundLoad() => EndUpdate();

        public TreeListNode AppendNode(object nodeData, int parentNodeId) {
            var values = nodeData as object[] ?? new[] { nodeData };
            var shownColumn = Columns.Where(c => c.Visible).OrderBy(c => c.VisibleIndex).Select(c => Columns.IndexOf(c)).DefaultIfEmpty(0).First();
            // Only the first visible column's value is shown, as the node text; the real tree list
            // shows every visible column.
            var node = new TreeListNode(values) { Text = Convert.ToString(values.Length > shownColumn ? values[shownColumn] : "") };
            var all = AllNodes(base.Nodes).ToList();
            (parentNodeId >= 0 && parentNodeId < all.Count ? all[parentNodeId].Nodes : base.Nodes).Add(node);
            return node;
        }

        private static IEnumerable<TreeNode> AllNodes(TreeNodeCollection nodes) {
            foreach (TreeNode n in nodes) { yield return n; foreach (var c in AllNodes(n.Nodes)) yield return c; }
        }
    }
}

namespace DevExpress.XtraTreeList.Nodes {
    public class TreeListNode : TreeNode {
        private readonly object[] values;
        public TreeListNode(object[] values) { this.values = values; }
        public object GetValue(int columnIndex) => columnIndex < values.Length ? values[columnIndex] : null;
        public bool Selected => TreeView != null && TreeView.SelectedNode == this;
    }

    public class TreeListNodes {
        private readonly TreeNodeCollection nodes;
        internal TreeListNodes(TreeNodeCollection nodes) { this.nodes = nodes; }
        public int Count => nodes.Count;
        public TreeListNode this[int index] => (TreeListNode)nodes[index];
    }
}

namespace DevExpress.XtraTreeList.Columns {
    public class TreeListColumn : Component {
        public string Caption { get; set; }
        public string FieldName { get; set; }
        public int MinWidth { get; set; }
        public string Name { get; set; }
        public bool Visible { get; set; }
        public int VisibleIndex { get; set; } = -1;
        public int Width { get; set; }
    }
}
