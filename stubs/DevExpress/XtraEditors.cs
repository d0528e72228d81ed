// A stand-in for DevExpress.XtraEditors: the form base and the editors of the OOU forms, each a stock WinForms
// control with DevExpress's EditValue/Properties surface.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors {
    public class XtraForm : Form { }

    public enum LabelAutoSizeMode { None, Horizontal, Vertical }

    public class LabelControl : Label {
        private LabelAutoSizeMode autoSizeMode = LabelAutoSizeMode.Horizontal;
        public LabelControl() { AutoSize = true; }
        public new LabelAutoSizeMode AutoSizeMode {
            get => autoSizeMode;
            set { autoSizeMode = value; AutoSize = value == LabelAutoSizeMode.Horizontal; }
        }
    }

    public class PanelControl : Panel, ISupportInitialize {
        private BorderStyles borderStyle = BorderStyles.Default;
        public new BorderStyles BorderStyle {
            get => borderStyle;
            set { borderStyle = value; base.BorderStyle = value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class TextEdit : TextBox {
        public TextEdit() { Properties = CreateProperties(); Properties.Owner = this; }
        internal virtual RepositoryItemTextEdit CreateProperties() => new RepositoryItemTextEdit();
        public RepositoryItemTextEdit Properties { get; }
        public event EventHandler EditValueChanged;

        // An empty box gives null, so a binding writes DBNull into the row.
        [Bindable(true)]
        public object EditValue {
            get => Text.Length == 0 ? null : Text;
            set => Text = value == null || value is DBNull ? "" : Convert.ToString(value);
        }

        protected override void OnTextChanged(EventArgs e) {
            base.OnTextChanged(e);
            EditValueChanged?.Invoke(this, EventArgs.Empty);
        }

        protected override void OnKeyPress(KeyPressEventArgs e) {
            // Only the key filter is imitated. EditMask and UseMaskAsDisplayFormat are never read,
            // so a Numeric mask just drops typed characters other than digits and control keys,
            // including any decimal separator or minus sign. DevExpress edits and formats the
            // value by EditMask.
            if (Properties.Mask.MaskType == Mask.MaskType.Numeric && !char.IsControl(e.KeyChar) && !char.IsDigit(e.KeyChar))
                e.Handled = true;
            base.OnKeyPress(e);
        }
    }

    public class MemoEdit : TextEdit {
        public MemoEdit() { Multiline = true; ScrollBars = ScrollBars.Vertical; }
        internal override RepositoryItemTextEdit CreateProperties() => new RepositoryItemMemoEdit();
        public new RepositoryItemMemoEdit Properties => (RepositoryItemMemoEdit)base.Properties;
    }

    public class CheckEdit : CheckBox {
        public CheckEdit() { Properties = new RepositoryItemCheckEdit { Owner = this }; }
        public RepositoryItemCheckEdit Properties { get; }
        public event EventHandler EditValueChanged;

        [Bindable(true)]
        public object EditValue {
            get => Checked;
            set => Checked = value != null && !(value is DBNull) && Convert.ToBoolean(value);
        }

        protected override void OnCheckedChanged(EventArgs e) {
            base.OnCheckedChanged(e);
            EditValueChanged?.Invoke(this, EventArgs.Empty);
        }
    }

    // EditValue is kept apart from the list's selection, so a value bound before the list is filled is shown
    // once the list arrives, and filling the list does not change the value.
    public class LookUpEdit : ComboBox {
        private object editValue;
        public LookUpEdit() {
            DropDownStyle = ComboBoxStyle.DropDownList;
            Properties = new RepositoryItemLookUpEdit { Owner = this };
        }
        public RepositoryItemLookUpEdit Properties { get; }
        public event EventHandler EditValueChanged;

        [Bindable(true)]
        public object EditValue {
            get => editValue;
            set { editValue = value; ShowValue(); EditValueChanged?.Invoke(this, EventArgs.Empty); }
        }

        private void ShowValue() {
            if (editValue == null || editValue is DBNull || DataSource == null) SelectedIndex = -1;
            else SelectedValue = editValue;
        }

        protected override void OnSelectionChangeCommitted(EventArgs e) {
            base.OnSelectionChangeCommitted(e);
            EditValue = SelectedIndex < 0 ? null : SelectedValue;
        }

        protected override void OnDataSourceChanged(EventArgs e) {
            base.OnDataSourceChanged(e);
            if (DataSource is IBindingList list) list.ListChanged += (s, a) => ShowValue();
            ShowValue();
        }
        protected override void OnValueMemberChanged(EventArgs e) { base.OnValueMemberChanged(e); ShowValue(); }
        protected override void OnBindingContextChanged(EventArgs e) { base.OnBindingContextChanged(e); ShowValue(); }

        protected override void OnDropDown(EventArgs e) {
            if (Properties.PopupWidth > DropDownWidth) DropDownWidth = Properties.PopupWidth;
            base.OnDropDown(e);
        }
    }

    // The items are radio buttons laid out in Properties.Columns columns (all in one row when 0).
    public class RadioGroup : Panel {
        private object editValue;
        private readonly List<RadioButton> buttons = new List<RadioButton>();
        public RadioGroup() { Properties = new RepositoryItemRadioGroup { Owner = this }; }
        public RepositoryItemRadioGroup Properties { get; }
        public event EventHandler EditValueChanged;

        [Bindable(true)]
        public object EditValue {
            get => editValue;
            set {
                editValue = value;
                for (int i = 0; i < buttons.Count; i++)
                    buttons[i].Checked = SameValue(Properties.Items[i].Value, value);
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        private static bool SameValue(object a, object b) =>
            Equals(a, b) || (a != null && b != null && !(b is DBNull) && Convert.ToString(a) == Convert.ToString(b));

        internal void RebuildButtons() {
            foreach (var b in buttons) { Controls.Remove(b); b.Dispose(); }
            buttons.Clear();
            int count = Properties.Items.Count, cols = Properties.Columns > 0 ? Properties.Columns : Math.Max(count, 1);
            int w = Math.Max(ClientSize.Width / cols, 40), h = 22;
            for (int i = 0; i < count; i++) {
                var item = Properties.Items[i];
                var b = new RadioButton { Text = item.Description, AutoSize = false, Width = w - 4, Height = h, Left = (i % cols) * w + 2, Top = (i / cols) * h + 2, Tag = item };
                b.CheckedChanged += (s, e) => { if (((RadioButton)s).Checked && !SameValue(editValue, item.Value)) EditValue = item.Value; };
                buttons.Add(b);
                Controls.Add(b);
            }
        }

        protected override void OnResize(EventArgs eventargs) {
            base.OnResize(eventargs);
            int cols = Properties.Columns > 0 ? Properties.Columns : Math.Max(buttons.Count, 1), w = Math.Max(ClientSize.Width / cols, 40);
            for (int i = 0; i < buttons.Count; i++) { buttons[i].Width = w - 4; buttons[i].Left = (i % cols) * w + 2; }
        }
    }
}

namespace DevExpress.XtraEditors.Mask {
    public enum MaskType { None, Numeric, DateTime, RegEx, Simple, Regular }

    public class MaskProperties {
        public MaskType MaskType { get; set; }
        public string EditMask { get; set; } = "";
        public bool UseMaskAsDisplayFormat { get; set; }
    }
}

namespace DevExpress.XtraEditors.Controls {
    public enum ButtonPredefines { Glyph, Close, Right, Left, Up, Down, Ok, Plus, Minus, Redo, Undo, Combo, SpinUp, SpinDown, SpinRight, SpinLeft, Ellipsis, Delete, Search, Clear }
    public enum BorderStyles { Default, NoBorder, Simple, Flat, HotFlat, UltraFlat, Style3D, Office2003 }

    public class EditorButton {
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        public ButtonPredefines Kind { get; }
    }

    public class LookUpColumnInfo {
        public LookUpColumnInfo(string fieldName, string caption, int width, Utils.FormatType formatType, string formatString, bool visible, Utils.HorzAlignment alignment)
            : this(fieldName, caption, width, formatType, formatString, visible, alignment, Data.ColumnSortOrder.None) { }
        public LookUpColumnInfo(string fieldName, string caption, int width, Utils.FormatType formatType, string formatString, bool visible, Utils.HorzAlignment alignment, Data.ColumnSortOrder sortOrder) {
            FieldName = fieldName; Caption = caption; Width = width; FormatType = formatType; FormatString = formatString; Visible = visible; Alignment = alignment; SortOrder = sortOrder;
        }
        public string FieldName { get; }
        public string Caption { get; }
        public int Width { get; }
        public Utils.FormatType FormatType { get; }
        public string FormatString { get; }
        public bool Visible { get; }
        public Utils.HorzAlignment Alignment { get; }
        public Data.ColumnSortOrder SortOrder { get; }
    }

    public class RadioGroupItem {
        public RadioGroupItem(object value, string description) { Value = value; Description = description; }
        public object Value { get; set; }
        public string Description { get; set; }
    }

    public class ItemList<T> : List<T> {
        internal Action Changed;
        /// <summary>
        /// Only AddRange raises Changed. Items put in through the inherited Add, Insert or Remove
        /// give no notice, so a RadioGroup rebuilds its buttons only after AddRange or a Columns
        /// change. DevExpress collections react to every change.
        /// </summary>
        public new void AddRange(IEnumerable<T> items) { base.AddRange(items); Changed?.Invoke(); }
    }
}

namespace DevExpress.XtraEditors.Repository {
    public class RepositoryItem : Component, ISupportInitialize {
        public string Name { get; set; }
        internal Control Owner { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class AppearanceOptions { public bool UseBackColor { get; set; } }

    public class AppearanceObject {
        internal Action Changed;
        private Color backColor;
        public Color BackColor { get => backColor; set { backColor = value; Changed?.Invoke(); } }
        public AppearanceOptions Options { get; } = new AppearanceOptions();
    }

    public class RepositoryItemTextEdit : RepositoryItem {
        public RepositoryItemTextEdit() { Appearance.Changed = () => { if (Owner != null && !Appearance.BackColor.IsEmpty) Owner.BackColor = Appearance.BackColor; }; }
        /// <summary>
        /// A value of 0 or less puts back the TextBox limit of 32767 characters, and reading it
        /// then gives 32767. DevExpress treats a MaxLength of 0 as no limit and reads it back as 0.
        /// </summary>
        public int MaxLength { get => (Owner as TextBox)?.MaxLength ?? 0; set { if (Owner is TextBox t) t.MaxLength = value > 0 ? value : 32767; } }
        public Mask.MaskProperties Mask { get; } = new Mask.MaskProperties();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    public class RepositoryItemMemoEdit : RepositoryItemTextEdit { }

    public class RepositoryItemRichTextEdit : RepositoryItem { }

    public class RepositoryItemCheckEdit : RepositoryItem {
        public string Caption { get => Owner.Text; set => Owner.Text = value; }
    }

    public class RepositoryItemLookUpEdit : RepositoryItem {
        private ComboBox Combo => (ComboBox)Owner;
        /// <summary>
        /// Buttons and Columns are kept but never read, so the drop-down lists only the
        /// DisplayMember text of each row. DevExpress shows the given columns in its popup.
        /// </summary>
        public ItemList<EditorButton> Buttons { get; } = new ItemList<EditorButton>();
        public ItemList<LookUpColumnInfo> Columns { get; } = new ItemList<LookUpColumnInfo>();
        public object DataSource { get => Combo.DataSource; set => Combo.DataSource = value; }
        public string DisplayMember { get => Combo.DisplayMember; set => Combo.DisplayMember = value; }
        public string ValueMember { get => Combo.ValueMember; set => Combo.ValueMember = value; }
        /// <summary>
        /// NullText is stored but never shown, so a LookUpEdit with a null EditValue displays
        /// nothing here. DevExpress displays NullText in that case.
        /// </summary>
        public string NullText { get; set; }
        public int PopupWidth { get; set; }
    }

    public class RepositoryItemRadioGroup : RepositoryItem {
        public RepositoryItemRadioGroup() { Items.Changed = () => ((RadioGroup)Owner).RebuildButtons(); }
        public ItemList<RadioGroupItem> Items { get; } = new ItemList<RadioGroupItem>();
        public BorderStyles BorderStyle { get; set; }
        private int columns;
        public int Columns { get => columns; set { columns = value; ((RadioGroup)Owner).RebuildButtons(); } }
    }
}
