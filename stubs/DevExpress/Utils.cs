// A stand-in for DevExpress.Utils, DevExpress.Data and DevExpress.LookAndFeel: the enums and small components the
// OOU forms name.
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace DevExpress.Utils {
    public enum FormatType { None, Numeric, DateTime, Custom }
    public enum HorzAlignment { Default, Near, Center, Far }

    public class ToolTipController : Component { }

    public class DefaultToolTipController : Component {
        public DefaultToolTipController() { }
        public DefaultToolTipController(IContainer container) { container.Add(this); }
        public ToolTipController DefaultController { get; } = new ToolTipController();
    }

    public class FormatInfo {
        public FormatType FormatType { get; set; }
        public string FormatString { get; set; } = "";
    }
}

namespace DevExpress.Utils.Menu {
    public class DXMenuItem {
        public DXMenuItem(string caption, EventHandler click) { Caption = caption; Click = click; }
        public string Caption { get; set; }
        public bool BeginGroup { get; set; }
        public EventHandler Click { get; }
    }

    public class DXPopupMenu {
        public List<DXMenuItem> Items { get; } = new List<DXMenuItem>();
    }
}

namespace DevExpress.Data {
    public enum ColumnSortOrder { None, Ascending, Descending }
}

namespace DevExpress.Data.Filtering {
    // Named by a using in the forms; nothing in it is called.
    public abstract class CriteriaOperator { }
}

namespace DevExpress.LookAndFeel {
    public class UserLookAndFeel {
        public string SkinName { get; set; }
    }

    public class DefaultLookAndFeel : Component {
        public DefaultLookAndFeel() { }
        public DefaultLookAndFeel(IContainer container) { container.Add(this); }
        /// <summary>
        /// Setting SkinName here changes nothing on screen, whereas the real component applies the
        /// named skin to the application's DevExpress controls.
        /// </summary>
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }
}
