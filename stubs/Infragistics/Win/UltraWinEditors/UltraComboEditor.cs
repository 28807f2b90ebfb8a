// Stand-in for Infragistics.Win.UltraWinEditors.UltraComboEditor: a drop-down editor on the plain
// WinForms ComboBox whose entries are the items of its ValueList (a data value each, shown by its
// text). The ComboBox's own list mirrors the ValueList in its order; SelectedItem is the ValueListItem
// chosen, and ValueChanged is raised when the choice or the typed text changes, SelectionChanged when
// the choice does. Value is the chosen entry's data value (setting it chooses the entry that has it).
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraComboEditor : ComboBox, ISupportInitialize
    {
        private bool mirroring;

        private ValueList valueList;

        public UltraComboEditor()
        {
            ValueList = new ValueList();
        }

        /// <summary>The entries; a list set here replaces them.</summary>
        public ValueList ValueList
        {
            get { return valueList; }
            set
            {
                if (valueList != null) valueList.Changed -= ValueListChanged;
                valueList = value ?? new ValueList();
                valueList.Changed += ValueListChanged;
                MirrorItems();
            }
        }

        private void ValueListChanged(object sender, EventArgs e)
        {
            MirrorItems();
        }

        public new ValueListItemsCollection Items
        {
            get { return ValueList.ValueListItems; }
        }

        public new ValueListItem SelectedItem
        {
            get { return base.SelectedItem as ValueListItem; }
            set { base.SelectedItem = value; }
        }

        public ValueListSortStyle SortStyle
        {
            get { return ValueList.SortStyle; }
            set { ValueList.SortStyle = value; }
        }

        public new DropDownStyle DropDownStyle
        {
            get { return base.DropDownStyle == ComboBoxStyle.DropDownList ? DropDownStyle.DropDownList : DropDownStyle.DropDown; }
            set { base.DropDownStyle = value == DropDownStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown; }
        }

        /// <summary>Kept as set; the ComboBox completes nothing itself.</summary>
        public new AutoCompleteMode AutoCompleteMode { get; set; }

        public EmbeddableElementDisplayStyle DisplayStyle { get; set; }

        /// <summary>The chosen entry's data value; Nothing when none is chosen. Setting it chooses the entry with that value.</summary>
        public object Value
        {
            get { return SelectedItem != null ? SelectedItem.DataValue : null; }
            set
            {
                foreach (ValueListItem item in ValueList.ValueListItems)
                {
                    if (Equals(item.DataValue, value))
                    {
                        SelectedItem = item;
                        return;
                    }
                }

                SelectedIndex = -1;
            }
        }

        /// <summary>The editor's back and fore colours.</summary>
        public Appearance Appearance
        {
            get { return appearance; }
            set
            {
                appearance = value ?? new Appearance();
                if (!appearance.BackColor.IsEmpty) BackColor = appearance.BackColor;
                if (!appearance.ForeColor.IsEmpty) ForeColor = appearance.ForeColor;
            }
        }

        private Appearance appearance = new Appearance();

        /// <summary>The width of the drop-down list; 0 for the editor's own.</summary>
        public int DropDownListWidth
        {
            get { return DropDownWidth == Width ? 0 : DropDownWidth; }
            set { if (value > 0) DropDownWidth = value; }
        }

        /// <summary>Kept as set: only the entries of the list can be chosen in a drop-down list.</summary>
        public bool LimitToList { get; set; }

        /// <summary>Whether the text is the text of one of the entries.</summary>
        public bool IsItemInList
        {
            get
            {
                foreach (ValueListItem item in ValueList.ValueListItems)
                {
                    if (item.DisplayText == Text) return true;
                }

                return false;
            }
        }

        public ButtonDisplayStyle DropDownButtonDisplayStyle { get; set; }

        /// <summary>Removes all entries (and so the choice).</summary>
        public void Clear()
        {
            ValueList.ValueListItems.Clear();
        }

        public bool ShowOverflowIndicator { get; set; }

        public event EventHandler ValueChanged;

        public event EventHandler SelectionChanged;

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (!mirroring)
            {
                ValueChanged?.Invoke(this, EventArgs.Empty);
                SelectionChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            if (!mirroring && base.DropDownStyle != ComboBoxStyle.DropDownList && SelectedIndex < 0)
            {
                ValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        private void MirrorItems()
        {
            if (mirroring)
            {
                return;
            }

            mirroring = true;
            try
            {
                object selected = base.SelectedItem;
                string text = base.Text;
                BeginUpdate();
                base.Items.Clear();
                foreach (ValueListItem item in ValueList.ValueListItems)
                {
                    base.Items.Add(item);
                }

                EndUpdate();
                if (selected != null && base.Items.Contains(selected))
                {
                    base.SelectedItem = selected;
                }
                else if (base.DropDownStyle != ComboBoxStyle.DropDownList && base.Text != text)
                {
                    base.Text = text;
                }
            }
            finally
            {
                mirroring = false;
            }
        }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }
    }
}
