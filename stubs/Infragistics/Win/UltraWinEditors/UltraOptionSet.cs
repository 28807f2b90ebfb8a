// Stand-in for Infragistics.Win.UltraWinEditors.UltraOptionSet: a set of option (radio) buttons, one
// plain WinForms RadioButton per item of its ValueList, stacked top-down ItemSpacingVertical apart.
// Value is the DataValue of the checked item (Nothing when none is); setting it checks the item with
// that value. ValueChanged is raised whenever the checked item changes.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraOptionSet : Control, ISupportInitialize
    {
        private int itemSpacingVertical;
        private Color backColorInternal = Color.Empty;
        private bool checking;
        private int pendingCheckedIndex = -1;

        public UltraOptionSet()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            ValueList = new ValueList();
            ValueList.Changed += (sender, e) => CreateButtons();
        }

        public ValueList ValueList { get; }

        public ValueListItemsCollection Items
        {
            get { return ValueList.ValueListItems; }
        }

        public object Value
        {
            get
            {
                foreach (RadioButton button in Controls)
                {
                    if (button.Checked)
                    {
                        return ((ValueListItem)button.Tag).DataValue;
                    }
                }

                return null;
            }
            set
            {
                object old = Value;
                checking = true;
                try
                {
                    foreach (RadioButton button in Controls)
                    {
                        button.Checked = Equals(((ValueListItem)button.Tag).DataValue, value);
                    }
                }
                finally
                {
                    checking = false;
                }

                if (!Equals(old, Value))
                {
                    OnValueChanged(EventArgs.Empty);
                }
            }
        }

        public int ItemSpacingVertical
        {
            get { return itemSpacingVertical; }
            set { itemSpacingVertical = value; LayoutButtons(); }
        }

        public Color BackColorInternal
        {
            get { return backColorInternal; }
            set { backColorInternal = value; BackColor = value; }
        }

        public UIElementBorderStyle BorderStyle { get; set; }

        public Appearance ItemAppearance { get; set; } = new Appearance();

        /// <summary>Kept as set; the buttons draw with the option set's own colours.</summary>
        public Appearance Appearance { get; set; } = new Appearance();

        public int TextIndentation { get; set; }

        public int ItemSpacingHorizontal { get; set; }

        public DefaultableBoolean UseFlatMode { get; set; }

        /// <summary>The index of the checked item, -1 when none is; setting it checks that item.</summary>
        public int CheckedIndex
        {
            get
            {
                object value = Value;
                for (int i = 0; i < Items.Count; i++)
                {
                    if (value != null && Equals(Items[i].DataValue, value))
                    {
                        return i;
                    }
                }

                return -1;
            }
            set
            {
                // An index set before its items (as the designer sets it) checks that item once it is added.
                pendingCheckedIndex = value >= Items.Count ? value : -1;
                Value = value >= 0 && value < Items.Count ? Items[value].DataValue : null;
            }
        }

        public event EventHandler ValueChanged;

        protected virtual void OnValueChanged(EventArgs e)
        {
            ValueChanged?.Invoke(this, e);
        }

        private void CreateButtons()
        {
            object value = Value;
            Controls.Clear();
            foreach (ValueListItem item in ValueList.ValueListItems)
            {
                var button = new RadioButton
                {
                    Text = item.DisplayText,
                    Tag = item,
                    AutoSize = true,
                    BackColor = Color.Transparent,
                    Checked = value != null ? Equals(item.DataValue, value) : item.CheckState == CheckState.Checked || Controls.Count == pendingCheckedIndex
                };
                button.CheckedChanged += ButtonCheckedChanged;
                Controls.Add(button);
            }

            LayoutButtons();
        }

        private void LayoutButtons()
        {
            int top = 0;
            foreach (Control button in Controls)
            {
                // Shrunk to its text as an auto-sized option button is (Mono's only grows it).
                button.Size = button.PreferredSize;
                button.Location = new Point(0, top);
                top += button.Height + itemSpacingVertical;
            }
        }

        private void ButtonCheckedChanged(object sender, EventArgs e)
        {
            if (!checking && ((RadioButton)sender).Checked)
            {
                OnValueChanged(EventArgs.Empty);
            }
        }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }
        /// <summary>Kept as set.</summary>
        public int MinColumnWidth { get; set; }

        /// <summary>The checked item; setting it checks that item (null: none).</summary>
        public ValueListItem CheckedItem
        {
            get { return CheckedIndex < 0 || CheckedIndex >= Items.Count ? null : Items[CheckedIndex]; }
            set { CheckedIndex = value == null ? -1 : Items.IndexOf(value); }
        }

        /// <summary>Kept as set: the look of the option glyphs.</summary>
        public object GlyphInfo { get; set; }

        /// <summary>Kept as set: where the first option starts.</summary>
        public System.Drawing.Point ItemOrigin { get; set; }
    }
}
