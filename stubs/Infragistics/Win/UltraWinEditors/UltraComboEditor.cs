// Stand-in for Infragistics.Win.UltraWinEditors.UltraComboEditor: a drop-down editor on the plain
// WinForms ComboBox whose entries are the items of its ValueList (a data value each, shown by its
// text). The ComboBox's own list mirrors the ValueList in its order; SelectedItem is the ValueListItem
// chosen (typed text that is an entry's text chooses that entry), and ValueChanged is raised when the
// choice or the typed text changes, SelectionChanged when the choice does. In the open list the arrow keys
// move a highlight, chosen when the list closes; Escape closes it on the entry chosen when it opened. Value
// is the chosen entry's data value (setting it chooses the entry that has it); as the editor's own, it outlives the
// entries: a list rebuilt in code chooses the entry that has it again, raising nothing.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraComboEditor : ComboBox, ISupportInitialize
    {
        private bool mirroring;

        /// <summary>The value of the last choice raised (a rebuild of the list raises none).</summary>
        private object chosenValue;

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

        /// <summary>The data value of the chosen entry; setting it chooses the entry of that value.</summary>
        public object Value
        {
            get { return SelectedItem == null ? null : SelectedItem.DataValue; }
            set
            {
                foreach (ValueListItem item in Items)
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

        /// <summary>The position of the chosen entry; a position past the entries chooses none (the editor does not throw).</summary>
        public new int SelectedIndex
        {
            get { return base.SelectedIndex; }
            set { base.SelectedIndex = value >= -1 && value < base.Items.Count ? value : -1; }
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

        /// <summary>Kept as set.</summary>
        public DefaultableBoolean ShowOverflowIndicator { get; set; }

        /// <summary>Removes all entries (and so the choice).</summary>
        public void Clear()
        {
            ValueList.ValueListItems.Clear();
        }

        /// <summary>A read-only editor keeps its choice: the user cannot open or change it.</summary>
        public bool ReadOnly
        {
            get { return !Enabled; }
            set { Enabled = !value; }
        }

        public event EventHandler ValueChanged;

        public event EventHandler SelectionChanged;

        /// <summary>Raised when the drop-down list has closed.</summary>
        public event EventHandler AfterCloseUp;

        /// <summary>The entry chosen when the list opened; -2 while it is closed.</summary>
        private int chosenOnOpen = -2;

        protected override void OnDropDown(EventArgs e)
        {
            chosenOnOpen = SelectedIndex;
            base.OnDropDown(e);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            // Escape closes the open list on the entry chosen when it opened.
            if (e.KeyCode == Keys.Escape && DroppedDown) SelectedIndex = chosenOnOpen;
            base.OnKeyDown(e);
        }

        protected override void OnDropDownClosed(EventArgs e)
        {
            int opened = chosenOnOpen;
            chosenOnOpen = -2;
            base.OnDropDownClosed(e);
            // Closed by Return, a click on an entry or leaving it, the list's highlighted entry is chosen.
            if (SelectedIndex != opened) RaiseSelectionChanged();
            AfterCloseUp?.Invoke(this, EventArgs.Empty);
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            // Return and Escape (which close the list) add no text; the ComboBox's edit box drops the choice on
            // each key it takes, so they stay out of it and the entry whose text is shown stays chosen.
            if (e.KeyChar == '\r' || e.KeyChar == '\u001b') e.Handled = true;
        }

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            // In the open list the arrow keys move a highlight; the entry is chosen when the list closes.
            if (!mirroring && chosenOnOpen == -2) RaiseSelectionChanged();
        }

        private void RaiseSelectionChanged()
        {
            chosenValue = Value;
            ValueChanged?.Invoke(this, EventArgs.Empty);
            SelectionChanged?.Invoke(this, EventArgs.Empty);
        }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            if (!mirroring && base.DropDownStyle != ComboBoxStyle.DropDownList && SelectedIndex < 0)
            {
                // Typed text that is an entry's text chooses that entry, as the editor matches its text to its list.
                int typed = FindStringExact(Text);
                if (typed >= 0)
                {
                    int caret = SelectionStart;
                    SelectedIndex = typed;
                    SelectionStart = caret;
                    return;
                }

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
                else if (chosenValue != null && ValueList.FindByDataValue(chosenValue) is ValueListItem chosen)
                {
                    base.SelectedItem = chosen;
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
        /// <summary>The editor of the combo: whether its list is dropped down.</summary>
        public ComboEditorState Editor => new ComboEditorState(this);

        public class ComboEditorState
        {
            private readonly ComboBox combo;

            internal ComboEditorState(ComboBox combo)
            {
                this.combo = combo;
            }

            public bool IsDroppedDown => combo.DroppedDown;
        }

        /// <summary>Kept as set: whether the editor may be left without a value.</summary>
        public bool Nullable { get; set; } = true;
    }
}
