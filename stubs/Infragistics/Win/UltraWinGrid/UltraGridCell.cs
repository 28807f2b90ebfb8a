// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridCell: the cell of a row in a column. A bound
// cell reads and writes its item's property; an unbound cell holds its own value (the column's
// DefaultCellValue until set). With a value list, the cell shows the list's text for its value and
// drops the list down while edited; Text is what the cell shows, or the editor's text while edited. A cell of a
// FormattedText column shows the text that its markup formats.
using System;
using System.Globalization;
using System.Net;
using System.Text.RegularExpressions;

namespace Infragistics.Win.UltraWinGrid
{
    public class UltraGridCell
    {
        private object value;
        private bool hasValue;
        private Activation activation;
        private string toolTipText;
        private IValueList valueList;
        private Appearance appearance;

        internal UltraGridCell(UltraGridRow row, UltraGridColumn column)
        {
            Row = row;
            Column = column;
        }

        /// <summary>The cell's own colours (its fore colour is shown).</summary>
        public Appearance Appearance
        {
            get
            {
                if (appearance == null)
                {
                    appearance = new Appearance();
                    appearance.Changed += (sender, e) => Row.Grid.OnCellChanged(this);
                }

                return appearance;
            }
        }

        /// <summary>True while the cell is edited.</summary>
        public bool IsInEditMode
        {
            get { return Row.Grid.IsInEditMode(this); }
        }

        /// <summary>The cell's text; the cells have no input mask, so every mask mode gives Text.</summary>
        public string GetText(UltraWinMaskedEdit.MaskMode maskMode)
        {
            return Text;
        }

        /// <summary>Kept as set; the grid selects rows.</summary>
        public bool Selected { get; set; }

        /// <summary>Makes this the grid's active cell (and its row the active row).</summary>
        public void Activate()
        {
            Row.Grid.ActivateCell(this);
        }

        public UltraGridRow Row { get; }

        public UltraGridColumn Column { get; }

        public object Value
        {
            get
            {
                if (Column.PropertyDescriptor != null && Row.ListObject != null)
                {
                    return Column.PropertyDescriptor.GetValue(Row.ListObject);
                }

                return hasValue ? value : Column.DefaultCellValue;
            }
            set
            {
                keepsOriginalValue = false;
                if (Column.PropertyDescriptor != null && Row.ListObject != null)
                {
                    Column.PropertyDescriptor.SetValue(Row.ListObject, value);
                }
                else
                {
                    this.value = value;
                    hasValue = true;
                }

                Row.Grid.OnCellChanged(this);
                Row.Grid.OnCellUpdated(this);
            }
        }

        public string Text
        {
            get { return Row.Grid.EditorText(this) ?? DisplayText; }
        }

        public object Tag { get; set; }

        public Activation Activation
        {
            get { return activation; }
            set { activation = value; Row.Grid.OnCellChanged(this); }
        }

        public string ToolTipText
        {
            get { return toolTipText; }
            set { toolTipText = value; Row.Grid.OnCellChanged(this); }
        }

        /// <summary>The cell's own list, else its column's.</summary>
        public IValueList ValueList
        {
            get { return valueList ?? Column.ValueList; }
            set { valueList = value; Row.Grid.OnCellChanged(this); }
        }

        /// <summary>The cell's own editor style; Default takes the column's.</summary>
        public ColumnStyle Style { get; set; }

        /// <summary>The appearance (image) of the cell's button.</summary>
        public Appearance ButtonAppearance { get; } = new Appearance();

        /// <summary>The editor component the cell is edited with; the grid edits every cell in its own editor.</summary>
        public object EditorComponent { get; set; }

        /// <summary>Opens or closes the cell's drop-down list.</summary>
        public bool DroppedDown
        {
            get { var list = ValueList as ValueList; return IsInEditMode && list != null && list.IsDroppedDown; }
            set { Row.Grid.DropDown(this, value); }
        }

        /// <summary>Selects the text of the cell while it is edited.</summary>
        public void SelectAll()
        {
            Row.Grid.SelectEditorText(this);
        }

        /// <summary>True while this is the grid's active cell.</summary>
        public bool Activated
        {
            get { return Row.Grid.ActiveCell == this; }
            set { if (value) Activate(); }
        }

        /// <summary>The most restricted of the cell's, its row's and its column's activation.</summary>
        internal Activation EffectiveActivation
        {
            get { return (Activation)Math.Max(Math.Max((int)activation, (int)Row.Activation), (int)Column.CellActivation); }
        }

        internal bool CanEdit
        {
            get
            {
                return EffectiveActivation == Activation.AllowEdit
                    && Row.Grid.DisplayLayout.Override.AllowUpdate != DefaultableBoolean.False;
            }
        }

        internal string DisplayText
        {
            get
            {
                object shown = Value;
                IValueList list = ValueList;
                if (list != null)
                {
                    int index = -1;
                    string text = list.GetText(shown, ref index);
                    if (index >= 0)
                    {
                        return text;
                    }
                }

                string plain = shown == null || shown is DBNull ? string.Empty : Convert.ToString(shown, CultureInfo.CurrentCulture);
                return Column.CellDisplayStyle == CellDisplayStyle.FormattedText ? FormattedText(plain) : plain;
            }
        }

        /// <summary>The text that formatted text (markup) shows: its tags left out and its character entities read
        /// (&amp;edsp; is a blank).</summary>
        private static string FormattedText(string markup)
        {
            return WebUtility.HtmlDecode(Regex.Replace(markup, "<[^>]*>", string.Empty).Replace("&edsp;", " "));
        }

        /// <summary>Takes a text the user entered or picked (see TryRead); a text that it refuses leaves the value as it was.</summary>
        internal void SetValueFromText(string text)
        {
            object newValue;
            if (!TryRead(text, out newValue))
            {
                Row.Grid.OnCellDataError();
                Row.Grid.OnCellChanged(this);
                return;
            }

            bool keeps = keepsOriginalValue;
            Value = newValue;
            keepsOriginalValue = keeps;
        }

        /// <summary>The value for a text: the value list's value for it, else the text read as the column's type, which
        /// must lie within the column's MinValue and MaxValue where they are set. False where the column does not take it.</summary>
        internal bool TryRead(string text, out object newValue)
        {
            int index = -1;
            newValue = ValueList != null ? ValueList.GetValue(text, ref index) : null;
            if (index >= 0)
            {
                return true;
            }

            Type type = Nullable.GetUnderlyingType(Column.DataType) ?? Column.DataType;
            try
            {
                newValue = type == typeof(object) || type == typeof(string)
                    ? text
                    : Convert.ChangeType(text, type, CultureInfo.CurrentCulture);
                var comparable = newValue as IComparable;
                return comparable == null
                    || ((Column.MinValue == null || comparable.CompareTo(Convert.ChangeType(Column.MinValue, type, CultureInfo.InvariantCulture)) >= 0)
                        && (Column.MaxValue == null || comparable.CompareTo(Convert.ChangeType(Column.MaxValue, type, CultureInfo.InvariantCulture)) <= 0));
            }
            catch (Exception e) when (e is FormatException || e is InvalidCastException || e is OverflowException)
            {
                return false;
            }
        }
        /// <summary>The value the cell had when its last edit began, until a value is set in code (its value, when it was
        /// not edited).</summary>
        public object OriginalValue => keepsOriginalValue ? originalValue : Value;

        private object originalValue;
        private bool keepsOriginalValue;

        internal void KeepOriginalValue()
        {
            originalValue = Value;
            keepsOriginalValue = true;
        }
    }
}
