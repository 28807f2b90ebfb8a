// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridColumn: a column of a band, known by its Key.
// A bound column shows a property of the list items (found by name when a list is bound); an unbound
// one (made by Columns.Add or the designer) shows what its cells hold. Hidden columns are not shown.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
    public class UltraGridColumn
    {
        private string key;
        private bool hidden;
        private int width;
        private Type dataType;
        private Activation cellActivation;
        private ColumnStyle style;
        private ButtonDisplayStyle buttonDisplayStyle;

        public UltraGridColumn(string key)
        {
            this.key = key;
            Header = new ColumnHeader(this);
        }

        /// <summary>A designer's column: key and band index.</summary>
        public UltraGridColumn(string key, int index) : this(key)
        {
        }

        /// <summary>A designer's unbound column: key, band index, value list, sort position and order, hidden.</summary>
        public UltraGridColumn(string key, int index, object valueList, int sortPosition, SortIndicator sortIndicator, bool hidden) : this(key)
        {
            this.hidden = hidden;
        }

        /// <summary>The layout of the grid that shows the column.</summary>
        public UltraGridLayout Layout
        {
            get { return Band?.Layout; }
        }

        public Appearance CellButtonAppearance { get; set; } = new Appearance();

        public bool TabStop { get; set; } = true;

        public string Key
        {
            get { return key; }
            set { key = value; OnChanged(true); }
        }

        public ColumnHeader Header { get; }

        /// <summary>The column's position among its band's columns.</summary>
        public int Index
        {
            get { return Band == null ? -1 : Band.Columns.IndexOf(this); }
        }

        public bool Hidden
        {
            get { return hidden; }
            set { hidden = value; OnChanged(true); }
        }

        public int Width
        {
            get { return width; }
            set { width = value; OnChanged(false); }
        }

        /// <summary>The type cell texts are read back as; a bound column's defaults to its property's type.</summary>
        public Type DataType
        {
            get { return dataType ?? PropertyDescriptor?.PropertyType ?? typeof(string); }
            set { dataType = value; }
        }

        /// <summary>The value of an unbound cell that was never set.</summary>
        public object DefaultCellValue { get; set; }

        public Activation CellActivation
        {
            get { return cellActivation; }
            set { cellActivation = value; OnChanged(false); }
        }

        public CellClickAction CellClickAction { get; set; }

        /// <summary>The list that the column's cells show unless a cell has its own.</summary>
        public IValueList ValueList
        {
            get { return valueList; }
            set { valueList = value; OnChanged(false); }
        }

        private IValueList valueList;

        /// <summary>The editor the cells are edited with: a combo editor gives them its list of values.</summary>
        public object EditorComponent
        {
            get { return editorComponent; }
            set
            {
                editorComponent = value;
                var combo = value as UltraWinEditors.UltraComboEditor;
                if (combo != null) ValueList = combo.ValueList;
            }
        }

        private object editorComponent;

        /// <summary>The largest and smallest value the cells take; kept as set.</summary>
        public object MaxValue { get; set; }

        public object MinValue { get; set; }

        /// <summary>Kept as set: the format, input mask, exclusive limits and the text of an empty cell.</summary>
        public string Format { get; set; }

        public string MaskInput { get; set; }

        public object MaxValueExclusive { get; set; }

        public object MinValueExclusive { get; set; }

        public string NullText { get; set; }

        public Appearance CellAppearance { get; set; } = new Appearance();

        /// <summary>Does nothing: the shown column takes its width from the grid.</summary>
        public void PerformAutoResize(PerformAutoSizeType autoSizeType)
        {
        }

        public ColumnStyle Style
        {
            get { return style; }
            set { style = value; OnChanged(true); }
        }

        public ButtonDisplayStyle ButtonDisplayStyle
        {
            get { return buttonDisplayStyle; }
            set { buttonDisplayStyle = value; OnChanged(true); }
        }

        public AutoCompleteMode AutoCompleteMode { get; set; }

        /// <summary>The list items' property that a bound column shows; Nothing for an unbound column.</summary>
        internal PropertyDescriptor PropertyDescriptor { get; set; }

        internal UltraGridBand Band { get; set; }

        internal void OnChanged(bool changesLayout)
        {
            Band?.Layout?.Grid.OnColumnChanged(this, changesLayout);
        }
        /// <summary>Kept as set.</summary>
        public int MaxLength { get; set; }

        /// <summary>Kept as set.</summary>
        public SortIndicator SortIndicator { get; set; }

        /// <summary>Kept as set.</summary>
        public RowLayoutColumnInfo RowLayoutColumnInfo { get; } = new RowLayoutColumnInfo();

        /// <summary>Kept as set: this grid does not sort its rows.</summary>
        public System.Collections.IComparer SortComparer { get; set; }

        public SortComparisonType SortComparisonType { get; set; }

        public CellDisplayStyle CellDisplayStyle { get; set; }

        public DefaultableBoolean CellMultiLine { get; set; }

        public char PromptChar { get; set; } = '_';

        /// <summary>The editor of the column's cells; its value is that of the active cell of the column.</summary>
        public EmbeddableEditorBase Editor
        {
            get { return new EmbeddableEditorBase(this); }
        }
    }
}
