// Stand-in for the DevExpress XtraEditors namespaces (forms, editors, buttons, labels, panels, repository items),
// written on Windows Forms: each editor hosts a plain WinForms control and keeps its EditValue.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors.Mask
{
    public enum MaskType { None, DateTime, DateTimeAdvancingCaret, Numeric, RegEx, Regular, Simple, Custom }

    public class MaskProperties
    {
        public MaskType MaskType { get; set; }
        public string EditMask { get; set; } = "";
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum ButtonPredefines { Glyph, Close, Right, Left, Up, Down, Ellipsis, Combo, Delete, OK, Plus, Minus, Redo, Undo, Search, Clear }
    public enum CheckStyles { Standard, Radio, UserDefined }
    public enum StyleIndeterminate { Grayed, Checked, Unchecked, Inactive }
    public enum TextEditStyles { Standard, DisableTextEditor, HideTextEditor }
    public enum BorderStyles { Default, NoBorder, Simple, Flat, HotFlat, UltraFlat, Style3D, Office2003 }

    public class EditorButton
    {
        public EditorButton() { }
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        public ButtonPredefines Kind { get; set; } = ButtonPredefines.Ellipsis;
    }

    public class EditorButtonCollection : List<EditorButton> { }

    public class ButtonPressedEventArgs : EventArgs
    {
        public ButtonPressedEventArgs(EditorButton button) { Button = button; }
        public EditorButton Button { get; }
    }
    public delegate void ButtonPressedEventHandler(object sender, ButtonPressedEventArgs e);

    public class CheckedListBoxItem
    {
        public CheckedListBoxItem() { }
        public CheckedListBoxItem(object value) { Value = value; }
        public CheckedListBoxItem(object value, string description) { Value = value; Description = description; }
        public object Value { get; set; }
        public string Description { get; set; }
        public CheckState CheckState { get; set; }
        public override string ToString() => Description ?? Convert.ToString(Value);
    }

    public class LookUpColumnInfo
    {
        public LookUpColumnInfo(string fieldName, string caption) { FieldName = fieldName; Caption = caption; }
        public string FieldName { get; set; }
        public string Caption { get; set; }
    }

    public class ComboBoxItemCollection : IEnumerable
    {
        readonly List<object> items = new List<object>();
        public event EventHandler Changed;
        public int Count => items.Count;
        public object this[int index] => items[index];
        public int IndexOf(object item) => items.IndexOf(item);
        public int Add(object item) { items.Add(item); Changed?.Invoke(this, EventArgs.Empty); return items.Count - 1; }
        public void AddRange(object[] range) { items.AddRange(range); Changed?.Invoke(this, EventArgs.Empty); }
        public void AddRange(ICollection range) { foreach (var i in range) items.Add(i); Changed?.Invoke(this, EventArgs.Empty); }
        public void Clear() { items.Clear(); Changed?.Invoke(this, EventArgs.Empty); }
        public IEnumerator GetEnumerator() => items.GetEnumerator();
    }
}

namespace DevExpress.XtraEditors.Repository
{
    public enum CalendarView { Default, Classic, Vista, TouchUI }

    public class RepositoryItem : Component, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { } void ISupportInitialize.EndInit() { }
        public string Name { get; set; } = "";
        public bool AutoHeight { get; set; } = true;
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public FormatInfo EditFormat { get; } = new FormatInfo();
        public string NullText { get; set; } = "";
        public Controls.BorderStyles BorderStyle { get; set; }
        // Text a grid cell shows for a value of this editor.
        public virtual string GetDisplayText(object value) => DisplayFormat.Format(value);
    }

    public class RepositoryItemTextEdit : RepositoryItem
    {
        public Mask.MaskProperties Mask { get; } = new Mask.MaskProperties();
        public int MaxLength { get; set; }
    }

    public class RepositoryItemMemoEdit : RepositoryItemTextEdit { }

    public class RepositoryItemButtonEdit : RepositoryItemTextEdit
    {
        public EditorButtonCollection Buttons { get; } = new EditorButtonCollection();
        public TextEditStyles TextEditStyle { get; set; }
    }

    public class RepositoryItemHyperLinkEdit : RepositoryItemButtonEdit
    {
        public bool SingleClick { get; set; }
    }

    public class RepositoryItemComboBox : RepositoryItemButtonEdit
    {
        public ComboBoxItemCollection Items { get; } = new ComboBoxItemCollection();
    }

    public class RepositoryItemLookUpEdit : RepositoryItemButtonEdit
    {
        public List<LookUpColumnInfo> Columns { get; } = new List<LookUpColumnInfo>();
        public object DataSource { get; set; }
        public string DisplayMember { get; set; } = "";
        public string ValueMember { get; set; } = "";

        // The rows of DataSource as (value, display) pairs.
        public List<KeyValuePair<object, string>> GetItems()
        {
            var list = new List<KeyValuePair<object, string>>();
            IList rows = DataSource is IListSource s ? s.GetList() : DataSource as IList;
            if (rows == null) return list;
            var props = ListBindingHelper.GetListItemProperties(rows);
            foreach (var row in rows)
            {
                object value = string.IsNullOrEmpty(ValueMember) ? row : props.Find(ValueMember, true)?.GetValue(row);
                object display = string.IsNullOrEmpty(DisplayMember) ? row : props.Find(DisplayMember, true)?.GetValue(row);
                list.Add(new KeyValuePair<object, string>(value, Convert.ToString(display)));
            }
            return list;
        }

        public override string GetDisplayText(object value)
        {
            if (value == null || value is DBNull) return NullText;
            foreach (var item in GetItems()) if (Equals(item.Key, value) || Convert.ToString(item.Key) == Convert.ToString(value)) return item.Value;
            return base.GetDisplayText(value);
        }
    }

    public class RepositoryItemSpinEdit : RepositoryItemButtonEdit
    {
        public bool IsFloatValue { get; set; } = true;
        public decimal MaxValue { get; set; }
        public decimal MinValue { get; set; }
    }

    public class RepositoryItemTimeEdit : RepositoryItemButtonEdit { }

    public class RepositoryItemDateEdit : RepositoryItemButtonEdit
    {
        public RepositoryItemTimeEdit CalendarTimeProperties { get; } = new RepositoryItemTimeEdit();
        public RepositoryItemTimeEdit VistaTimeProperties { get; } = new RepositoryItemTimeEdit();
        public CalendarView CalendarView { get; set; }
        public VistaCalendarViewStyle VistaCalendarViewStyle { get; set; }
        public DefaultBoolean VistaDisplayMode { get; set; }
    }

    public class CheckEditImageOptions
    {
        public Image ImageChecked { get; set; }
        public Image ImageUnchecked { get; set; }
    }

    public class RepositoryItemCheckEdit : RepositoryItem
    {
        public string Caption { get; set; } = "";
        public CheckStyles CheckStyle { get; set; }
        public StyleIndeterminate NullStyle { get; set; }
        public object DisplayValueChecked { get; set; }
        public object DisplayValueUnchecked { get; set; }
        public Image PictureChecked { get; set; }
        public CheckEditImageOptions ImageOptions { get; } = new CheckEditImageOptions();
    }

    public class RepositoryItemProgressBar : RepositoryItem
    {
        public int Minimum { get; set; }
        public int Maximum { get; set; } = 100;
        public bool ShowTitle { get; set; }
    }

    public class RepositoryItemPictureEdit : RepositoryItem
    {
        public object HtmlImages { get; set; }
        public Image InitialImage { get; set; }
    }

    public class RepositoryItemCollection : List<RepositoryItem>
    {
        public new void Add(RepositoryItem item) => base.Add(item);
        // Creates and adds a repository item by the editor's name ("CheckEdit", "LookUpEdit", ...).
        public RepositoryItem Add(string editorName)
        {
            var type = typeof(RepositoryItem).Assembly.GetType("DevExpress.XtraEditors.Repository.RepositoryItem" + editorName)
                ?? throw new ArgumentException("Unknown editor " + editorName);
            var item = (RepositoryItem)Activator.CreateInstance(type);
            base.Add(item);
            return item;
        }
    }
}

namespace DevExpress.XtraEditors
{
    public enum VistaCalendarViewStyle { Default, MonthView, YearView, YearsGroupView, CenturyView, All }

    public class IconOptions
    {
        readonly Form form;
        public IconOptions(Form form) { this.form = form; }
        public Icon Icon { get => form.Icon; set { if (value != null) form.Icon = value; } }
    }

    public class XtraForm : Form
    {
        public XtraForm() { IconOptions = new IconOptions(this); }
        /// <summary>
        /// Appearance is kept but never applied to the form in this stub, whereas DevExpress paints
        /// the form with it.
        /// </summary>
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public IconOptions IconOptions { get; }
    }

    public class XtraUserControl : UserControl { }

    public class PanelControl : Panel, ISupportInitialize { void ISupportInitialize.BeginInit() { } void ISupportInitialize.EndInit() { } }

    public class GroupControl : GroupBox, ISupportInitialize { void ISupportInitialize.BeginInit() { } void ISupportInitialize.EndInit() { } }

    public class SimpleButton : Button
    {
        public object StyleController { get; set; }
    }

    public class LabelControl : Label
    {
        public LabelControl() { AutoSize = true; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public object StyleController { get; set; }
        /// <summary>
        /// Appearance is applied once, when the control is created, and only its font and fore
        /// color. Later changes are not shown, unlike DevExpress, which repaints with them.
        /// </summary>
        protected override void OnCreateControl()
        {
            if (Appearance.Options.UseFont && Appearance.Font != null) Font = Appearance.Font;
            if (Appearance.Options.UseForeColor) ForeColor = Appearance.ForeColor;
            base.OnCreateControl();
        }
    }

    public class SplitContainerControl : SplitContainer, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { } void ISupportInitialize.EndInit() { }
        int position = -1;
        public bool Horizontal
        {
            get => Orientation == Orientation.Vertical;
            set => Orientation = value ? Orientation.Vertical : Orientation.Horizontal;
        }
        public int SplitterPosition
        {
            get => SplitterDistance;
            set { position = value; try { SplitterDistance = value; } catch (Exception) { } }
        }
        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            if (position >= 0) try { SplitterDistance = position; } catch (Exception) { }
        }
    }

    // Base of the editors: hosts one WinForms control and keeps the edit value.
    public abstract class BaseEdit : Control
    {
        protected object editValue;
        protected bool updating;
        protected BaseEdit() { Size = new Size(100, 20); }
        public object MenuManager { get; set; }
        public object StyleController { get; set; }
        public SuperToolTip SuperTip { get; set; }
        public event EventHandler EditValueChanged;

        public virtual object EditValue
        {
            get => editValue;
            set
            {
                if (Equals(editValue, value)) return;
                editValue = value;
                updating = true;
                try { ShowValue(); } finally { updating = false; }
                OnEditValueChanged();
            }
        }

        protected virtual void ShowValue() { }

        protected void OnEditValueChanged() => EditValueChanged?.Invoke(this, EventArgs.Empty);

        protected T Host<T>(T control) where T : Control
        {
            control.Dock = DockStyle.Fill;
            Controls.Add(control);
            return control;
        }
    }

    public class TextEdit : BaseEdit
    {
        protected readonly TextBox box;
        RepositoryItemTextEdit properties;

        public TextEdit()
        {
            box = Host(new TextBox());
            box.TextChanged += (s, e) => { if (!updating) { editValue = box.Text; OnEditValueChanged(); } };
        }

        protected virtual RepositoryItemTextEdit CreateProperties() => new RepositoryItemTextEdit();
        public RepositoryItemTextEdit Properties => properties ?? (properties = CreateProperties());

        public override string Text { get => box.Text; set => EditValue = value; }
        protected override void ShowValue() => box.Text = Convert.ToString(editValue);
        public new bool Focus() => box.Focus();
        /// <summary>
        /// Properties are read once, at creation, so later changes to back color or MaxLength are
        /// not applied. Mask is never applied, so input is not masked here, unlike DevExpress.
        /// </summary>
        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            if (Properties.Appearance.Options.UseBackColor) box.BackColor = Properties.Appearance.BackColor;
            if (Properties.MaxLength > 0) box.MaxLength = Properties.MaxLength;
        }
    }

    public class MemoEdit : TextEdit
    {
        public MemoEdit() { box.Multiline = true; box.ScrollBars = ScrollBars.Both; }
        protected override RepositoryItemTextEdit CreateProperties() => new RepositoryItemMemoEdit();
        public new RepositoryItemMemoEdit Properties => (RepositoryItemMemoEdit)base.Properties;
    }

    public class ButtonEdit : TextEdit
    {
        public ButtonEdit()
        {
            // Only one button is drawn, whatever Properties.Buttons holds, and it always reports
            // the first of them (or a new Ellipsis button when there are none). DevExpress draws
            // each button and reports the one pressed.
            var button = new Button { Text = "...", Dock = DockStyle.Right, Width = 30 };
            button.Click += (s, e) => PerformClick(Properties.Buttons.FirstOrDefault() ?? new EditorButton());
            Controls.Add(button);
        }
        protected override RepositoryItemTextEdit CreateProperties() => new RepositoryItemButtonEdit();
        public new RepositoryItemButtonEdit Properties => (RepositoryItemButtonEdit)base.Properties;
        public event ButtonPressedEventHandler ButtonClick;
        public void PerformClick(EditorButton button) => ButtonClick?.Invoke(this, new ButtonPressedEventArgs(button));
        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            box.ReadOnly = Properties.TextEditStyle != TextEditStyles.Standard;
        }
    }

    public class ComboBoxEdit : BaseEdit
    {
        readonly ComboBox combo;
        public ComboBoxEdit()
        {
            combo = Host(new ComboBox());
            Properties.Items.Changed += (s, e) => FillItems();
            combo.SelectedIndexChanged += (s, e) =>
            {
                if (updating) return;
                editValue = combo.SelectedItem;
                OnEditValueChanged();
                SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
            };
            combo.TextChanged += (s, e) => { if (!updating && combo.SelectedIndex < 0) { editValue = combo.Text; OnEditValueChanged(); } };
        }
        public RepositoryItemComboBox Properties { get; } = new RepositoryItemComboBox();
        public event EventHandler SelectedIndexChanged;

        void FillItems()
        {
            updating = true;
            try { combo.Items.Clear(); foreach (var i in Properties.Items) combo.Items.Add(i); ShowValue(); }
            finally { updating = false; }
        }

        protected override void ShowValue()
        {
            int index = -1;
            for (int i = 0; i < combo.Items.Count; i++) if (Equals(combo.Items[i], editValue)) index = i;
            combo.SelectedIndex = index;
            if (index < 0) combo.Text = Convert.ToString(editValue);
        }

        public int SelectedIndex
        {
            get => Properties.Items.IndexOf(editValue);
            set { EditValue = value >= 0 && value < Properties.Items.Count ? Properties.Items[value] : null; SelectedIndexChanged?.Invoke(this, EventArgs.Empty); }
        }
        public object SelectedItem
        {
            get => SelectedIndex >= 0 ? editValue : null;
            set { EditValue = value; SelectedIndexChanged?.Invoke(this, EventArgs.Empty); }
        }
        public override string Text { get => Convert.ToString(editValue); set => EditValue = value; }
        public new bool Focus() => combo.Focus();
        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            combo.DropDownStyle = Properties.TextEditStyle == TextEditStyles.Standard ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList;
            FillItems();
        }
    }

    public class LookUpEdit : BaseEdit
    {
        readonly ComboBox combo;
        List<KeyValuePair<object, string>> items = new List<KeyValuePair<object, string>>();
        public LookUpEdit()
        {
            combo = Host(new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList });
            // Columns is ignored here: the list shows only each row's DisplayMember text, whereas
            // DevExpress shows the configured columns in its popup.
            combo.DropDown += (s, e) => FillItems();
            combo.SelectedIndexChanged += (s, e) =>
            {
                if (updating || combo.SelectedIndex < 0) return;
                editValue = items[combo.SelectedIndex].Key;
                OnEditValueChanged();
            };
        }
        public RepositoryItemLookUpEdit Properties { get; } = new RepositoryItemLookUpEdit();

        void FillItems()
        {
            updating = true;
            try
            {
                items = Properties.GetItems();
                combo.Items.Clear();
                foreach (var i in items) combo.Items.Add(i.Value);
                ShowValue();
            }
            finally { updating = false; }
        }

        protected override void ShowValue() => combo.SelectedIndex = items.FindIndex(i => Equals(i.Key, editValue));

        // The display text of the chosen row; empty while none is chosen.
        public override string Text
        {
            get { if (editValue == null) return ""; var i = Properties.GetItems().FindIndex(x => Equals(x.Key, editValue)); return i < 0 ? "" : Properties.GetItems()[i].Value; }
            set { var i = Properties.GetItems().FindIndex(x => x.Value == value); EditValue = i < 0 ? null : Properties.GetItems()[i].Key; }
        }
        public new bool Focus() => combo.Focus();
        protected override void OnCreateControl() { base.OnCreateControl(); FillItems(); }
    }

    public class DateEdit : BaseEdit
    {
        readonly DateTimePicker picker;
        public DateEdit()
        {
            picker = Host(new DateTimePicker { Format = DateTimePickerFormat.Short, ShowCheckBox = true, Checked = false });
            picker.ValueChanged += (s, e) => { if (!updating) { editValue = picker.Checked ? (object)picker.Value.Date : null; OnEditValueChanged(); } };
        }
        /// <summary>
        /// Properties is never read by this editor, so its calendar view and time settings have no
        /// effect in this stub, unlike DevExpress.
        /// </summary>
        public RepositoryItemDateEdit Properties { get; } = new RepositoryItemDateEdit();
        protected override void ShowValue()
        {
            picker.Checked = editValue != null && !(editValue is DBNull);
            if (picker.Checked) picker.Value = Convert.ToDateTime(editValue);
        }
    }

    public class SpinEdit : BaseEdit
    {
        readonly NumericUpDown spin;
        public SpinEdit()
        {
            editValue = 0m;
            spin = Host(new NumericUpDown { Maximum = decimal.MaxValue, Minimum = decimal.MinValue });
            spin.ValueChanged += (s, e) => { if (!updating) { editValue = spin.Value; OnEditValueChanged(); } };
        }
        public RepositoryItemSpinEdit Properties { get; } = new RepositoryItemSpinEdit();
        public decimal Value { get => Convert.ToDecimal(editValue ?? 0m); set => EditValue = value; }
        protected override void ShowValue() => spin.Value = Convert.ToDecimal(editValue ?? 0m);
        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            if (Properties.MaxValue != 0 || Properties.MinValue != 0) { spin.Maximum = Properties.MaxValue; spin.Minimum = Properties.MinValue; }
            // Two decimal places are shown whenever IsFloatValue is set, whatever the mask or
            // format, while DevExpress takes the shown precision from its mask and format
            // settings.
            spin.DecimalPlaces = Properties.IsFloatValue ? 2 : 0;
        }
    }

    public class CheckEdit : BaseEdit
    {
        readonly CheckBox check;
        public CheckEdit()
        {
            editValue = false;
            check = Host(new CheckBox());
            check.CheckedChanged += (s, e) =>
            {
                if (updating) return;
                editValue = check.Checked;
                OnEditValueChanged();
            };
        }
        public RepositoryItemCheckEdit Properties { get; } = new RepositoryItemCheckEdit();
        /// <summary>
        /// A null or non-bool EditValue shows as unchecked here, whereas DevExpress shows a null
        /// value in the indeterminate style chosen by NullStyle.
        /// </summary>
        public bool Checked { get => editValue is bool b && b; set { EditValue = value; } }
        protected override void ShowValue() => check.Checked = Checked;
        protected override void OnCreateControl() { base.OnCreateControl(); check.Text = Properties.Caption; }
    }

    public class BaseCheckedListBoxControl : Control, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { } void ISupportInitialize.EndInit() { }
        protected readonly CheckedListBox list;
        public BaseCheckedListBoxControl()
        {
            list = new CheckedListBox { Dock = DockStyle.Fill, CheckOnClick = true, IntegralHeight = false };
            list.ItemCheck += (s, e) => ((CheckedListBoxItem)list.Items[e.Index]).CheckState = e.NewValue;
            Controls.Add(list);
            Items = new CheckedListBoxItemCollection(list);
        }
        public object StyleController { get; set; }
        public bool MultiColumn { get => list.MultiColumn; set => list.MultiColumn = value; }
        public CheckedListBoxItemCollection Items { get; }

        public CheckedItemCollection CheckedItems =>
            new CheckedItemCollection(list.Items.Cast<CheckedListBoxItem>().Where(i => i.CheckState == CheckState.Checked).ToList());

        public void CheckAll() => SetAll(true);
        public void UnCheckAll() => SetAll(false);
        void SetAll(bool value)
        {
            for (int i = 0; i < list.Items.Count; i++) list.SetItemChecked(i, value);
            foreach (CheckedListBoxItem item in list.Items) item.CheckState = value ? CheckState.Checked : CheckState.Unchecked;
        }

        public class CheckedListBoxItemCollection
        {
            readonly CheckedListBox list;
            internal CheckedListBoxItemCollection(CheckedListBox list) { this.list = list; }
            public int Count => list.Items.Count;
            public CheckedListBoxItem this[int index] => (CheckedListBoxItem)list.Items[index];
            public int Add(object value) => Add(value as CheckedListBoxItem ?? new CheckedListBoxItem(value));
            public int Add(CheckedListBoxItem item) => list.Items.Add(item, item.CheckState);
            public void AddRange(CheckedListBoxItem[] items) { foreach (var i in items) Add(i); }
            public void Clear() => list.Items.Clear();
        }

        public class CheckedItemCollection : IEnumerable
        {
            readonly List<CheckedListBoxItem> items;
            internal CheckedItemCollection(List<CheckedListBoxItem> items) { this.items = items; }
            public int Count => items.Count;
            public CheckedListBoxItem this[int index] => items[index];
            public IEnumerator GetEnumerator() => items.GetEnumerator();
        }
    }

    public class CheckedListBoxControl : BaseCheckedListBoxControl { }
}
