// Stand-in for Infragistics.Win.UltraWinEditors.UltraComboEditor: a drop-down editor on the plain
// WinForms ComboBox whose entries are the items of its ValueList (a data value each, shown by its
// text). The ComboBox's own list mirrors the ValueList in its order; SelectedItem is the ValueListItem
// chosen, and ValueChanged is raised when the choice or the typed text changes, SelectionChanged when
// the choice does.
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

        /// <summary>Removes all entries (and so the choice).</summary>
        public void Clear()
        {
            ValueList.ValueListItems.Clear();
        }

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
