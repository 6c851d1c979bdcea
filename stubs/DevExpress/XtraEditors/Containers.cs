// Stand-in for DevExpress.XtraEditors.RadioGroup and SplitGroupPanel (DevExpress WinForms): a group of
// radio buttons built from Properties.Items, and a plain panel of a split container.
using System;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    public class SplitGroupPanel : Panel { }

    /// <summary>One radio button per item; EditValue is the checked item's Value.</summary>
    public class RadioGroup : FlowLayoutPanel
    {
        readonly RepositoryItemRadioGroup properties = new RepositoryItemRadioGroup();
        int selectedIndex = -1;

        public RadioGroup() { properties.Items.Changed += (s, e) => Rebuild(); }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RepositoryItemRadioGroup Properties { get { return properties; } }
        public event EventHandler EditValueChanged;
        public event EventHandler SelectedIndexChanged;

        public int SelectedIndex
        {
            get { return selectedIndex; }
            set
            {
                if (value < -1 || value >= properties.Items.Count || value == selectedIndex) return;
                selectedIndex = value;
                for (int i = 0; i < Controls.Count; i++) ((RadioButton)Controls[i]).Checked = i == value;
                SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        /// <summary>
        /// A value that matches no item clears the selection here, so EditValue then reads back as
        /// null, while DevExpress keeps the value that was set even when no button matches it.
        /// </summary>
        public object EditValue
        {
            get { return selectedIndex >= 0 ? properties.Items[selectedIndex].Value : null; }
            set
            {
                int found = -1;
                for (int i = 0; i < properties.Items.Count; i++) if (EditValues.Same(properties.Items[i].Value, value)) { found = i; break; }
                SelectedIndex = found;
            }
        }

        void Rebuild()
        {
            Controls.Clear();
            for (int i = 0; i < properties.Items.Count; i++)
            {
                int index = i;
                var b = new RadioButton { Text = properties.Items[i].Description, AutoSize = true, Checked = i == selectedIndex, Enabled = properties.Items[i].Enabled };
                b.CheckedChanged += (s, e) => { if (b.Checked) SelectedIndex = index; };
                Controls.Add(b);
            }
        }
    }
}
