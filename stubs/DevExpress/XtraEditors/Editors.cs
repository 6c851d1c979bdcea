// Stand-in for the editors of DevExpress.XtraEditors (DevExpress WinForms). Each one is the matching
// Windows Forms control; EditValue follows the control's value and EditValueChanged fires whenever
// that value changes, from code or from the user.
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    public enum LabelAutoSizeMode { Default, None, Horizontal, Vertical }
    public enum ImageAlignToText { None, LeftTop, LeftCenter, LeftBottom, RightTop, RightCenter, RightBottom, TopLeft, TopCenter, TopRight, BottomLeft, BottomCenter, BottomRight }
    public enum ImageLocation { Default, TopCenter, TopLeft, TopRight, MiddleCenter, MiddleLeft, MiddleRight, BottomCenter, BottomLeft, BottomRight }
    public enum PopupFilterMode { Default, StartsWith, Contains }

    internal static class EditValues
    {
        /// <summary>Values are the same when equal, or when their texts are (an Int32 key and a Long value).</summary>
        internal static bool Same(object a, object b)
        {
            if (a == DBNull.Value) a = null;
            if (b == DBNull.Value) b = null;
            if (a == null || b == null) return a == null && b == null;
            return a.Equals(b) || a.ToString() == b.ToString();
        }
    }

    public class TextEdit : TextBox
    {
        readonly RepositoryItemTextEdit properties;
        object editValue;
        bool settingText;

        public TextEdit()
        {
            properties = CreateRepositoryItem();
            properties.PropertiesChanged += (s, e) => ApplyProperties();
        }

        protected virtual RepositoryItemTextEdit CreateRepositoryItem() { return new RepositoryItemTextEdit(); }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RepositoryItemTextEdit Properties { get { return properties; } }

        public event EventHandler EditValueChanged;
        public event ChangingEventHandler EditValueChanging;

        [Bindable(true)]
        public virtual object EditValue
        {
            get { return editValue; }
            set
            {
                if (EditValues.Same(editValue, value) && editValue?.GetType() == value?.GetType()) return;
                var e = new ChangingEventArgs(editValue, value);
                EditValueChanging?.Invoke(this, e);
                if (e.Cancel) return;
                OldEditValue = editValue;
                editValue = e.NewValue;
                settingText = true;
                try { base.Text = properties.DisplayFormat.GetDisplayText(editValue); }
                finally { settingText = false; }
                OnEditValueChanged(EventArgs.Empty);
            }
        }

        public override string Text
        {
            get { return base.Text; }
            set { if (properties == null) base.Text = value; else EditValue = value; }
        }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            // Typed text goes straight into the value here, without EditValueChanging, so a
            // handler cannot cancel or replace it. DevExpress raises EditValueChanging for typing
            // as well.
            if (settingText || properties == null) return;
            OldEditValue = editValue;
            editValue = base.Text;
            OnEditValueChanged(EventArgs.Empty);
        }

        protected virtual void OnEditValueChanged(EventArgs e) { EditValueChanged?.Invoke(this, e); }

        protected virtual void ApplyProperties()
        {
            properties.Appearance.ApplyTo(this);
            base.ReadOnly = properties.ReadOnly;
            if (properties.MaxLength > 0) MaxLength = properties.MaxLength;
            if (properties.PasswordChar != '\0') PasswordChar = properties.PasswordChar;
            CharacterCasing = properties.CharacterCasing;
        }

        /// <summary>The value before the last change.</summary>
        public object OldEditValue { get; private set; }
        /// <summary>The text box that takes the typing: the editor itself.</summary>
        public TextBox MaskBox { get { return this; } }
        /// <summary>Enter moves the focus to the next control.</summary>
        public bool EnterMoveNextControl { get; set; }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (EnterMoveNextControl && e.KeyCode == Keys.Enter && !e.Handled && !Multiline)
            {
                Parent?.SelectNextControl(this, true, true, true, true);
                e.Handled = true;
            }
        }

        public bool IsModified { get { return Modified; } set { Modified = value; } }
        /// <summary>
        /// Stored only: no tooltip appears in this stub, while DevExpress shows ToolTip and
        /// ToolTipTitle when the pointer rests on the editor.
        /// </summary>
        public string ToolTip { get; set; } = "";
        public string ToolTipTitle { get; set; } = "";
        public void SelectAll(bool focus) { SelectAll(); if (focus) Focus(); }
        public void ShowPopup() { }
        public void ClosePopup() { }
    }

    public class ButtonEdit : TextEdit
    {
        protected override RepositoryItemTextEdit CreateRepositoryItem() { return new RepositoryItemButtonEdit(); }
        public new RepositoryItemButtonEdit Properties { get { return (RepositoryItemButtonEdit)base.Properties; } }
        public event ButtonPressedEventHandler ButtonClick
        {
            add { Properties.ButtonClick += value; }
            remove { Properties.ButtonClick -= value; }
        }

        /// <summary>Double-clicking the box presses its first button.</summary>
        protected override void OnDoubleClick(EventArgs e)
        {
            base.OnDoubleClick(e);
            // In DevExpress, ButtonClick fires only when one of the buttons is pressed, so this
            // double-click path exists only in this stub.
            if (Properties.Buttons.Count > 0) Properties.RaiseButtonClick(this, new ButtonPressedEventArgs(Properties.Buttons[0]));
        }
    }

    public class MemoEdit : TextEdit
    {
        public MemoEdit() { Multiline = true; ScrollBars = ScrollBars.Vertical; AcceptsReturn = true; }
        protected override RepositoryItemTextEdit CreateRepositoryItem() { return new RepositoryItemMemoEdit(); }
        public new RepositoryItemMemoEdit Properties { get { return (RepositoryItemMemoEdit)base.Properties; } }
        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            ScrollBars = Properties.ScrollBars;
            WordWrap = Properties.WordWrap;
        }
    }

    public class CheckEdit : CheckBox
    {
        readonly RepositoryItemCheckEdit properties = new RepositoryItemCheckEdit();

        public CheckEdit()
        {
            properties.PropertiesChanged += (s, e) =>
            {
                base.Text = properties.Caption;
                properties.Appearance.ApplyTo(this);
                AutoCheck = !properties.ReadOnly;
            };
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RepositoryItemCheckEdit Properties { get { return properties; } }
        public event EventHandler EditValueChanged;
        /// <summary>
        /// Declared but never raised in this stub. DevExpress raises it before the check state
        /// changes and lets a handler cancel the change.
        /// </summary>
        public event ChangingEventHandler EditValueChanging;

        /// <summary>Checked is stored as Properties.ValueChecked / ValueUnchecked (True / False unless set).</summary>
        [Bindable(true)]
        public object EditValue
        {
            get { return Checked ? properties.ValueChecked : properties.ValueUnchecked; }
            set
            {
                bool v;
                if (value == null || value == DBNull.Value) v = false;
                else if (EditValues.Same(value, properties.ValueChecked)) v = true;
                else if (EditValues.Same(value, properties.ValueUnchecked)) v = false;
                else v = Convert.ToBoolean(value);
                Checked = v;
            }
        }

        protected override void OnCheckedChanged(EventArgs e)
        {
            base.OnCheckedChanged(e);
            EditValueChanged?.Invoke(this, EventArgs.Empty);
        }
    }

    /// <summary>A date box. It is empty (EditValue Nothing) until a date is set or picked.</summary>
    public class DateEdit : DateTimePicker
    {
        readonly RepositoryItemDateEdit properties = new RepositoryItemDateEdit();
        bool hasValue, settingValue;

        public DateEdit()
        {
            Format = DateTimePickerFormat.Short;
            properties.PropertiesChanged += (s, e) =>
            {
                properties.Appearance.ApplyTo(this);
                Enabled = Enabled;
                if (properties.DisplayFormat.FormatString.Length > 0 && properties.DisplayFormat.FormatType == FormatType.DateTime)
                {
                    Format = DateTimePickerFormat.Custom;
                    CustomFormat = properties.DisplayFormat.FormatString;
                }
            };
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RepositoryItemDateEdit Properties { get { return properties; } }
        public event EventHandler EditValueChanged;
        public event ChangingEventHandler EditValueChanging;
        public event EventHandler DateTimeChanged;
        /// <summary>Fires when the calendar closes.</summary>
        public event ClosedEventHandler Closed;
        protected override void OnCloseUp(EventArgs e) { base.OnCloseUp(e); Closed?.Invoke(this, new ClosedEventArgs(PopupCloseMode.Normal)); }

        [Bindable(true)]
        public object EditValue
        {
            get { return hasValue ? (object)Value : null; }
            set
            {
                object old = EditValue;
                if (value == null || value == DBNull.Value || (value is string s && s.Trim() == ""))
                {
                    if (!hasValue) return;
                    // Only the flag changes here: the picker keeps showing its last date, while
                    // DevExpress shows an empty box for a null value.
                    hasValue = false;
                }
                else
                {
                    DateTime d = Convert.ToDateTime(value);
                    if (hasValue && d == Value) return;
                    hasValue = true;
                    settingValue = true;
                    // Dates outside the picker's MinDate to MaxDate range are clamped here, so
                    // EditValue then reads back a different date from the one set, while
                    // DevExpress DateEdit holds any DateTime.
                    try { Value = d < MinDate ? MinDate : d > MaxDate ? MaxDate : d; }
                    finally { settingValue = false; }
                }
                if (!EditValues.Same(old, EditValue)) RaiseChanged();
            }
        }

        /// <summary>The date shown; DateTime.MinValue while the box is empty.</summary>
        public DateTime DateTime
        {
            get { return hasValue ? Value : DateTime.MinValue; }
            set { EditValue = value == DateTime.MinValue ? null : (object)value; }
        }

        protected override void OnValueChanged(EventArgs e)
        {
            base.OnValueChanged(e);
            if (settingValue) return;
            hasValue = true;
            RaiseChanged();
        }

        void RaiseChanged()
        {
            EditValueChanged?.Invoke(this, EventArgs.Empty);
            DateTimeChanged?.Invoke(this, EventArgs.Empty);
        }
    }

    public class ComboBoxEdit : ComboBox
    {
        readonly RepositoryItemComboBox properties;
        object lastValue;
        object freeValue;

        public ComboBoxEdit()
        {
            properties = CreateRepositoryItem();
            properties.Items.Owner = this;
            properties.PropertiesChanged += (s, e) => ApplyProperties();
        }

        protected virtual RepositoryItemComboBox CreateRepositoryItem() { return new RepositoryItemComboBox(); }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RepositoryItemComboBox Properties { get { return properties; } }
        public event EventHandler EditValueChanged;
        /// <summary>
        /// Declared but never raised in this stub, for values set from code and for typing alike.
        /// DevExpress raises it before each change and lets a handler cancel it.
        /// </summary>
        public event ChangingEventHandler EditValueChanging;

        /// <summary>The chosen item, or the typed text when it is none of the items; a value set that is none of the
        /// items is kept as it was set (as DevExpress keeps it), also when the list takes no typing.</summary>
        [Bindable(true)]
        public object EditValue
        {
            get { return SelectedIndex >= 0 ? SelectedItem : (Text.Length > 0 ? Text : freeValue); }
            set
            {
                int i = -1;
                for (int k = 0; k < Items.Count; k++) if (EditValues.Same(Items[k], value)) { i = k; break; }
                if (i >= 0) SelectedIndex = i;
                else
                {
                    SelectedIndex = -1;
                    if (DropDownStyle != ComboBoxStyle.DropDownList) base.Text = value?.ToString() ?? "";
                }
                freeValue = i >= 0 ? null : value;
                CheckChanged();
            }
        }

        public override string Text
        {
            get { return base.Text; }
            set { if (properties == null) base.Text = value; else EditValue = value; }
        }

        protected override void OnSelectedIndexChanged(EventArgs e) { base.OnSelectedIndexChanged(e); CheckChanged(); }
        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); CheckChanged(); }

        /// <summary>Fires when the drop-down list closes.</summary>
        public event ClosedEventHandler Closed;
        /// <summary>
        /// Always reports Normal here, even when the list is dismissed with Escape, where
        /// DevExpress passes Cancel.
        /// </summary>
        protected override void OnDropDownClosed(EventArgs e) { base.OnDropDownClosed(e); Closed?.Invoke(this, new ClosedEventArgs(PopupCloseMode.Normal)); }

        void CheckChanged()
        {
            object v = EditValue;
            if (EditValues.Same(v, lastValue)) return;
            lastValue = v;
            EditValueChanged?.Invoke(this, EventArgs.Empty);
        }

        protected virtual void ApplyProperties()
        {
            properties.Appearance.ApplyTo(this);
            DropDownStyle = properties.TextEditStyle == TextEditStyles.Standard ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList;
            Enabled = Enabled;
        }
    }

    /// <summary>Common part of the lookup editors: a drop-down list bound to Properties.DataSource that shows
    /// DisplayMember and gives ValueMember as EditValue. A value not in the list is kept and shows nothing.</summary>
    public class LookUpEditBase : ComboBox
    {
        readonly RepositoryItemLookUpEditBase properties;
        object editValue;
        bool binding;

        public LookUpEditBase()
        {
            DropDownStyle = ComboBoxStyle.DropDownList;
            properties = CreateRepositoryItem();
            properties.PropertiesChanged += (s, e) => ApplyProperties();
        }

        protected virtual RepositoryItemLookUpEditBase CreateRepositoryItem() { return new RepositoryItemLookUpEditBase(); }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RepositoryItemLookUpEditBase Properties { get { return properties; } }
        public event EventHandler EditValueChanged;
        public event ChangingEventHandler EditValueChanging;
        public string ToolTip { get; set; } = "";
        public string ToolTipTitle { get; set; } = "";
        /// <summary>The value before the last change.</summary>
        public object OldEditValue { get; private set; }

        /// <summary>Fires when the drop-down list closes.</summary>
        public event ClosedEventHandler Closed;
        protected override void OnDropDownClosed(EventArgs e) { base.OnDropDownClosed(e); Closed?.Invoke(this, new ClosedEventArgs(PopupCloseMode.Normal)); }

        [Bindable(true)]
        public object EditValue
        {
            get { return editValue; }
            set
            {
                if (EditValues.Same(editValue, value)) { editValue = value; SelectValue(); return; }
                var e = new ChangingEventArgs(editValue, value);
                EditValueChanging?.Invoke(this, e);
                if (e.Cancel) return;
                OldEditValue = editValue;
                editValue = e.NewValue;
                SelectValue();
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        /// <summary>The ValueMember value of a list item (the item itself when no ValueMember is set).</summary>
        protected object ItemValue(object item)
        {
            return properties.ValueMember.Length == 0 ? item : FilterItemOnProperty(item, properties.ValueMember);
        }

        /// <summary>The data row (or list item) whose key is the given value, or Nothing.</summary>
        public object GetRowByKeyValue(object keyValue)
        {
            foreach (object item in Items) if (EditValues.Same(ItemValue(item), keyValue)) return item is DataRowView v ? v.Row : item;
            return null;
        }

        void SelectValue()
        {
            binding = true;
            try
            {
                int found = -1;
                for (int k = 0; k < Items.Count; k++) if (EditValues.Same(ItemValue(Items[k]), editValue)) { found = k; break; }
                if (SelectedIndex != found) SelectedIndex = found;
            }
            finally { binding = false; }
        }

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (binding || SelectedIndex < 0) return;
            EditValue = ItemValue(SelectedItem);
        }

        protected override void OnBindingContextChanged(EventArgs e)
        {
            binding = true;
            try { base.OnBindingContextChanged(e); } finally { binding = false; }
            SelectValue();
        }

        protected virtual void ApplyProperties()
        {
            properties.Appearance.ApplyTo(this);
            binding = true;
            try
            {
                object ds = properties.DataSource;
                if (ds == null) { if (DataSource != null) DataSource = null; }
                else
                {
                    if (!ReferenceEquals(DataSource, ds)) { DataSource = null; DisplayMember = ""; ValueMember = ""; }
                    if (DisplayMember != properties.DisplayMember && HasMember(ds, properties.DisplayMember)) DisplayMember = properties.DisplayMember;
                    if (!ReferenceEquals(DataSource, ds)) DataSource = ds;
                }
            }
            finally { binding = false; }
            SelectValue();
            Enabled = Enabled;
        }

        static bool HasMember(object ds, string member)
        {
            if (member.Length == 0) return true;
            if (ds is DataTable t) return t.Columns.Contains(member);
            if (ds is DataView v) return v.Table.Columns.Contains(member);
            return true;
        }
    }

    public class LookUpEdit : LookUpEditBase
    {
        protected override RepositoryItemLookUpEditBase CreateRepositoryItem() { return new RepositoryItemLookUpEdit(); }
        public new RepositoryItemLookUpEdit Properties { get { return (RepositoryItemLookUpEdit)base.Properties; } }
    }

    public class TreeListLookUpEdit : LookUpEditBase
    {
        protected override RepositoryItemLookUpEditBase CreateRepositoryItem() { return new RepositoryItemTreeListLookUpEdit(); }
        public new RepositoryItemTreeListLookUpEdit Properties { get { return (RepositoryItemTreeListLookUpEdit)base.Properties; } }
    }

    public class SimpleButton : Button
    {
        public SimpleButton() { Appearance.Changed += (s, e) => Appearance.ApplyTo(this); }
        public new AppearanceObject Appearance { get; } = new AppearanceObject();
        /// <summary>
        /// Stored only, like ImageLocation: neither changes how the button is drawn here, while
        /// DevExpress uses them for the border and the image placement.
        /// </summary>
        public BorderStyles ButtonStyle { get; set; }
        public ImageLocation ImageLocation { get; set; }
    }

    public class SearchLookUpEdit : LookUpEditBase
    {
        protected override RepositoryItemLookUpEditBase CreateRepositoryItem() { return new RepositoryItemSearchLookUpEdit(); }
        public new RepositoryItemSearchLookUpEdit Properties { get { return (RepositoryItemSearchLookUpEdit)base.Properties; } }
    }

    /// <summary>A picture box whose EditValue is the picture (an Image, or its bytes).</summary>
    public class PictureEdit : PictureBox
    {
        readonly RepositoryItemPictureEdit properties = new RepositoryItemPictureEdit();
        object editValue;

        public PictureEdit()
        {
            SizeMode = PictureBoxSizeMode.Zoom;
            properties.PropertiesChanged += (s, e) => { if (!properties.Appearance.BackColor.IsEmpty) BackColor = properties.Appearance.BackColor; };
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RepositoryItemPictureEdit Properties { get { return properties; } }
        public event EventHandler EditValueChanged;

        public object EditValue
        {
            get { return editValue; }
            set
            {
                editValue = value;
                if (value is byte[] b && b.Length > 0) base.Image = Image.FromStream(new System.IO.MemoryStream(b));
                else base.Image = value as Image;
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        public new Image Image { get { return base.Image; } set { EditValue = value; } }
        public ContentAlignment TextAlign { get; set; }
    }

    public class LabelControl : Label
    {
        public LabelControl() { Appearance.Changed += (s, e) => Appearance.ApplyTo(this); }
        public new AppearanceObject Appearance { get; } = new AppearanceObject();
        /// <summary>
        /// Stored only: markup in the text is shown as plain characters here, while DevExpress
        /// renders HTML tags when this is true.
        /// </summary>
        public bool AllowHtmlString { get; set; }
        public new BorderStyles BorderStyle
        {
            get { return base.BorderStyle == System.Windows.Forms.BorderStyle.None ? BorderStyles.NoBorder : BorderStyles.Simple; }
            set { base.BorderStyle = value == BorderStyles.NoBorder || value == BorderStyles.Default ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }
        public ImageAlignToText ImageAlignToText { get; set; }
        public LabelAutoSizeMode AutoSizeMode
        {
            get { return AutoSize ? LabelAutoSizeMode.Horizontal : LabelAutoSizeMode.None; }
            // Vertical turns auto-sizing off here, so the label keeps its height. DevExpress
            // instead wraps the text and grows the label downward.
            set { AutoSize = value != LabelAutoSizeMode.None && value != LabelAutoSizeMode.Vertical; }
        }
    }

    public class ProgressBarControl : ProgressBar
    {
        readonly RepositoryItemProgressBar properties = new RepositoryItemProgressBar();

        public ProgressBarControl()
        {
            properties.PropertiesChanged += (s, e) =>
            {
                Minimum = properties.Minimum;
                Maximum = Math.Max(properties.Minimum, properties.Maximum);
                Step = properties.Step;
            };
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RepositoryItemProgressBar Properties { get { return properties; } }
        public int Position { get { return Value; } set { Value = Math.Max(Minimum, Math.Min(Maximum, value)); } }
        public object EditValue { get { return Position; } set { Position = Convert.ToInt32(value); } }
        public void Reset() { Value = Minimum; }
    }

    public class XtraForm : Form
    {
        /// <summary>
        /// Never applied to the form in this stub, unlike the editors, whose appearance is copied
        /// onto the control.
        /// </summary>
        public new AppearanceObject Appearance { get; } = new AppearanceObject();
    }
}
