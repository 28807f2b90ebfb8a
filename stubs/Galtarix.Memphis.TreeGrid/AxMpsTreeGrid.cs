// Stand-in for AxMpsTreeGrid, the ActiveX wrapper of the native tree grid control, which no file holds: a plain
// WinForms control, since an AxHost cannot open under Mono. It keeps rows of cells in columns, with a tree given by
// each row's level (a row's dependents are the rows after it with a higher level), draws them, and raises the
// control's events on the user's mouse, key, edit and drag actions. The data tag of no row (index -1) is Nothing. A
// click on the selected row is a click again once the double-click time passes without a second click, so that a double
// click there is a double click alone. Only what callers use.
namespace Galtarix.Memphis.TreeGrid
{
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Globalization;
    using System.Linq;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;

    public class AxMpsTreeGrid : Control, System.ComponentModel.ISupportInitialize
    {
        private const int Indent = 16;

        private sealed class Cell
        {
            public string Text = string.Empty;
            public Image Picture;
            public object PictureDispatch;
            public Font Font;
            public uint? ForeColor, BackColor;
        }

        private sealed class Row
        {
            public short Level;
            public bool Selected, Expanded = true;
            public int Data;
            public string DataString = string.Empty;
            public object DataTag;
            public double DataFloat;
            public Image Picture;
            public readonly Dictionary<short, Cell> Cells = new Dictionary<short, Cell>();
        }

        private sealed class Column
        {
            public string Text = string.Empty;
            public float Width = 100, MinWidth;
            public TextStyleConstants Style, TextStyle;
            public Image Picture;
            public AlignConstants PictureAlign;
            public bool ButtonRemainUp;
        }

        private readonly List<Row> rows = new List<Row>();
        private readonly List<Column> columns = new List<Column> { new Column() };
        private readonly List<short> displayOrder = new List<short> { 0 };
        private readonly ToolTip toolTip = new ToolTip();
        private readonly Timer clickAgain = new Timer();
        private int listIndex = -1, topIndex, horizontalOffset, dropHighlight = -1;
        private bool bulkUpdate, reDraw = true;
        private Control editor;
        private Point? editSelection;
        private int editRow;
        private short editCol;
        private (int row, short col) toolTipCell = (-1, -1);
        private int resizeColumn = -1, resizeStartX;
        private Point? dragStart;

        public AxMpsTreeGrid()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
            BackColor = SystemColors.Window;
            CellText = new TreeGridCells<string>((r, c) => CellOf(r, c)?.Text ?? string.Empty, (r, c, v) => { EnsureCell(r, c).Text = v ?? string.Empty; Redraw(); });
            CellPicture = new TreeGridCells<Image>((r, c) => CellOf(r, c)?.Picture, (r, c, v) => { EnsureCell(r, c).Picture = v; Redraw(); });
            CellPictureIDispatch = new TreeGridCells<object>((r, c) => CellOf(r, c)?.PictureDispatch, (r, c, v) => { EnsureCell(r, c).PictureDispatch = v; EnsureCell(r, c).Picture = v as Image; Redraw(); });
            CellFont = new TreeGridCells<Font>((r, c) => CellOf(r, c)?.Font ?? Font, (r, c, v) => { EnsureCell(r, c).Font = v; Redraw(); });
            CellForeColor = new TreeGridCells<uint>((r, c) => CellOf(r, c)?.ForeColor ?? (uint)ColorTranslator.ToOle(ForeColor), (r, c, v) => { EnsureCell(r, c).ForeColor = v; Redraw(); });
            CellBackColor = new TreeGridCells<uint>((r, c) => CellOf(r, c)?.BackColor ?? (uint)ColorTranslator.ToOle(BackColor), (r, c, v) => { EnsureCell(r, c).BackColor = v; Redraw(); });
            Selected = new TreeGridItems<bool>(i => rows[i].Selected, (i, v) => SetSelected(i, v));
            ItemData = new TreeGridItems<int>(i => rows[i].Data, (i, v) => rows[i].Data = v);
            ItemDataString = new TreeGridItems<string>(i => rows[i].DataString, (i, v) => rows[i].DataString = v ?? string.Empty);
            ItemDataTag = new TreeGridItems<object>(i => i >= 0 && i < rows.Count ? rows[i].DataTag : null, (i, v) => rows[i].DataTag = v);
            ItemDataFloat = new TreeGridItems<double>(i => rows[i].DataFloat, (i, v) => rows[i].DataFloat = v);
            ItemLevel = new TreeGridItems<short>(i => rows[i].Level, (i, v) => { rows[i].Level = v; Redraw(); });
            ItemExpand = new TreeGridItems<bool>(i => rows[i].Expanded, (i, v) => { rows[i].Expanded = v; Redraw(); });
            ItemPicture = new TreeGridItems<Image>(i => rows[i].Picture, (i, v) => { rows[i].Picture = v; Redraw(); });
            ParentItem = new TreeGridItems<int>(ParentOf);
            TopParent = new TreeGridItems<int>(i => { while (ParentOf(i) >= 0) i = ParentOf(i); return i; });
            DependentCount = new TreeGridItems<int>(DependentsOf);
            ListSelection = new TreeGridItems<int>(i => SelectedRows.ElementAt(i));
            ColumnText = new TreeGridColumns<string>(c => columns[c].Text, (c, v) => { columns[c].Text = v ?? string.Empty; Redraw(); });
            ColumnWidth = new TreeGridColumns<float>(c => columns[c].Width, (c, v) => { columns[c].Width = Math.Max(columns[c].MinWidth, v); Redraw(); });
            ColumnMinWidth = new TreeGridColumns<float>(c => columns[c].MinWidth, (c, v) => columns[c].MinWidth = v);
            ColumnStyle = new TreeGridColumns<TextStyleConstants>(c => columns[c].Style, (c, v) => { columns[c].Style = v; Redraw(); });
            ColumnTextStyle = new TreeGridColumns<TextStyleConstants>(c => columns[c].TextStyle, (c, v) => { columns[c].TextStyle = v; Redraw(); });
            ColumnPicture = new TreeGridColumns<Image>(c => columns[c].Picture, (c, v) => { columns[c].Picture = v; Redraw(); });
            ColumnPictureAlign = new TreeGridColumns<AlignConstants>(c => columns[c].PictureAlign, (c, v) => { columns[c].PictureAlign = v; Redraw(); });
            ColumnButtonRemainUp = new TreeGridColumns<bool>(c => columns[c].ButtonRemainUp, (c, v) => columns[c].ButtonRemainUp = v);
            DisplayColumn = new TreeGridColumns<short>(p => displayOrder[p]);
            clickAgain.Tick += (s, e) => { clickAgain.Stop(); ItemClickAgain?.Invoke(this, (_IMpsTreeGridEvents_ItemClickAgainEvent)clickAgain.Tag); };
        }

        public event _IMpsTreeGridEvents_AfterEditEventHandler AfterEdit;
        public event _IMpsTreeGridEvents_CaretChangeEventHandler CaretChange;
        public event _IMpsTreeGridEvents_ItemClickEventHandler ItemClick;
        public event _IMpsTreeGridEvents_ItemClickAgainEventHandler ItemClickAgain;
        public event _IMpsTreeGridEvents_ItemDblClickEventHandler ItemDblClick;
        public event _IMpsTreeGridEvents_KeyDownEventHandler KeyDownEvent;
        public event _IMpsTreeGridEvents_KeyPressEventHandler KeyPressEvent;
        public event _IMpsTreeGridEvents_KeyUpEventHandler KeyUpEvent;
        public event _IMpsTreeGridEvents_MouseMoveEventHandler MouseMoveEvent;
        public event _IMpsTreeGridEvents_MouseUpEventHandler MouseUpEvent;
        public event _IMpsTreeGridEvents_OLEDragDropEventHandler OLEDragDrop;
        public event _IMpsTreeGridEvents_OLEDragOverEventHandler OLEDragOver;
        public event _IMpsTreeGridEvents_OLESetDataEventHandler OLESetData;
        public event _IMpsTreeGridEvents_OLEStartDragEventHandler OLEStartDrag;
        public event _IMpsTreeGridEvents_PostEditEventHandler PostEdit;
        public event _IMpsTreeGridEvents_SortCompareEventHandler SortCompare;
        public event _IMpsTreeGridEvents_ToolTipCellEventHandler ToolTipCell;
        public event EventHandler ColumnSize;
        public event EventHandler SelectionChanged;

        /// <summary>The designer's saved ActiveX state; it is kept and has no effect here.</summary>
        public AxHost.State OcxState { get; set; }

        /// <summary>The designer brackets its settings with BeginInit and EndInit, as for the ActiveX wrapper.</summary>
        void System.ComponentModel.ISupportInitialize.BeginInit()
        {
        }

        void System.ComponentModel.ISupportInitialize.EndInit()
        {
        }
        /// <summary>
        /// Unset, this stays null in this stub, unlike AxHost, whose getter looks up the nearest
        /// containing ContainerControl when none has been set.
        /// </summary>
        public ContainerControl ContainingControl { get; set; }

        public TreeGridCells<string> CellText { get; }
        public TreeGridCells<Image> CellPicture { get; }
        public TreeGridCells<object> CellPictureIDispatch { get; }
        public TreeGridCells<Font> CellFont { get; }
        public TreeGridCells<uint> CellForeColor { get; }
        public TreeGridCells<uint> CellBackColor { get; }
        public TreeGridItems<bool> Selected { get; }
        public TreeGridItems<int> ItemData { get; }
        public TreeGridItems<string> ItemDataString { get; }
        public TreeGridItems<object> ItemDataTag { get; }
        public TreeGridItems<double> ItemDataFloat { get; }
        public TreeGridItems<short> ItemLevel { get; }
        public TreeGridItems<bool> ItemExpand { get; }
        public TreeGridItems<Image> ItemPicture { get; }
        public TreeGridItems<int> ParentItem { get; }
        public TreeGridItems<int> TopParent { get; }
        public TreeGridItems<int> DependentCount { get; }
        public TreeGridItems<int> ListSelection { get; }
        public TreeGridColumns<string> ColumnText { get; }
        public TreeGridColumns<float> ColumnWidth { get; }
        public TreeGridColumns<float> ColumnMinWidth { get; }
        public TreeGridColumns<TextStyleConstants> ColumnStyle { get; }
        public TreeGridColumns<TextStyleConstants> ColumnTextStyle { get; }
        public TreeGridColumns<Image> ColumnPicture { get; }
        public TreeGridColumns<AlignConstants> ColumnPictureAlign { get; }
        public TreeGridColumns<bool> ColumnButtonRemainUp { get; }
        public TreeGridColumns<short> DisplayColumn { get; }

        // The accessor form of the indexed properties, as callers also write them.
        public string get_CellText(int row, short col) => CellText[row, col];
        public void set_CellText(int row, short col, string value) => CellText[row, col] = value;
        public Image get_CellPicture(int row, short col) => CellPicture[row, col];
        public void set_CellPicture(int row, short col, Image value) => CellPicture[row, col] = value;
        public void set_CellFont(int row, short col, Font value) => CellFont[row, col] = value;
        public void set_CellForeColor(int row, short col, uint value) => CellForeColor[row, col] = value;
        public void set_CellBackColor(int row, short col, uint value) => CellBackColor[row, col] = value;
        public bool get_Selected(int index) => Selected[index];
        public void set_Selected(int index, bool value) => Selected[index] = value;
        public int get_ItemData(int index) => ItemData[index];
        public void set_ItemData(int index, int value) => ItemData[index] = value;
        public string get_ItemDataString(int index) => ItemDataString[index];
        public void set_ItemDataString(int index, string value) => ItemDataString[index] = value;
        public object get_ItemDataTag(int index) => ItemDataTag[index];
        public void set_ItemDataTag(int index, object value) => ItemDataTag[index] = value;
        public short get_ItemLevel(int index) => ItemLevel[index];
        public void set_ItemLevel(int index, short value) => ItemLevel[index] = value;
        public bool get_ItemExpand(int index) => ItemExpand[index];
        public void set_ItemPicture(int index, Image value) => ItemPicture[index] = value;
        public int get_ParentItem(int index) => ParentItem[index];
        public int get_TopParent(int index) => TopParent[index];
        public int get_ListSelection(int index) => ListSelection[index];
        public void set_ColumnText(short col, string value) => ColumnText[col] = value;
        public float get_ColumnWidth(short col) => ColumnWidth[col];
        public void set_ColumnWidth(short col, float value) => ColumnWidth[col] = value;
        public TextStyleConstants get_ColumnStyle(short col) => ColumnStyle[col];
        public void set_ColumnStyle(short col, TextStyleConstants value) => ColumnStyle[col] = value;
        public void set_ColumnTextStyle(short col, TextStyleConstants value) => ColumnTextStyle[col] = value;
        public void set_ColumnPicture(short col, Image value) => ColumnPicture[col] = value;
        public void set_ColumnPictureAlign(short col, AlignConstants value) => ColumnPictureAlign[col] = value;
        public void set_ColumnButtonRemainUp(short col, bool value) => ColumnButtonRemainUp[col] = value;
        public short get_DisplayColumn(short position) => DisplayColumn[position];

        public int ListCount => rows.Count;
        public int SelCount => rows.Count(r => r.Selected);

        /// <summary>The caret row, or -1; without multi-selection the selection follows it.</summary>
        public int ListIndex
        {
            get => listIndex;
            set
            {
                listIndex = value >= 0 && value < rows.Count ? value : -1;
                if (MultiSelect == 0 && listIndex >= 0) SetSelected(listIndex, true);
                if (listIndex >= 0) MakeRowVisible(listIndex);
                Redraw();
            }
        }

        public short Columns
        {
            get => (short)columns.Count;
            set
            {
                while (columns.Count < value) columns.Add(new Column());
                if (value >= 1 && columns.Count > value) columns.RemoveRange(value, columns.Count - value);
                displayOrder.RemoveAll(c => c >= columns.Count);
                for (short c = 0; c < columns.Count; c++) if (!displayOrder.Contains(c)) displayOrder.Add(c);
                Redraw();
            }
        }

        public int TopIndex
        {
            get => topIndex;
            set { topIndex = Math.Max(0, Math.Min(value, Math.Max(0, rows.Count - 1))); Redraw(); }
        }

        public int HorizontalOffset
        {
            get => horizontalOffset;
            set { horizontalOffset = Math.Max(0, value); Redraw(); }
        }

        public int HorizontalExtent { get; set; }

        /// <summary>The row shown as the drop target, or -1.</summary>
        public int DropHighlight
        {
            get => dropHighlight;
            set { dropHighlight = value; Redraw(); }
        }

        /// <summary>While set, changes are not drawn; clearing it draws them all.</summary>
        public bool BulkUpdate
        {
            get => bulkUpdate;
            set { bulkUpdate = value; Redraw(); }
        }

        public bool ReDraw
        {
            get => reDraw;
            set { reDraw = value; Redraw(); }
        }

        public bool OpenEnded { get; set; }
        public bool AutoRespond { get; set; }
        public bool Cell3D { get; set; }
        public bool CellEventHandling { get; set; }
        public bool ReorderColumns { get; set; }
        public bool RowColHeaderEnabled { get; set; }
        public bool RowHeaderEnabled { get; set; }
        public bool ShowFocusRectangle { get; set; } = true;
        public string RowColText { get; set; } = string.Empty;
        public short ItemLines { get; set; } = 1;
        public Color BackColorEven { get; set; } = SystemColors.Window;
        public Color BackColorOdd { get; set; } = SystemColors.Window;
        public Color SelectBackColor { get; set; } = SystemColors.Highlight;
        public Color ColHeaderBackColor { get; set; } = SystemColors.Control;
        public Color CtlBackColor
        {
            get => BackColor;
            set => BackColor = value;
        }
        public ButtonStyleConstants ButtonStyle { get; set; }
        public HeaderAppearanceConstants ColHeaderAppearance { get; set; } = HeaderAppearanceConstants.MpsFlatHeader;
        public HeaderAppearanceConstants RowColHeaderAppearance { get; set; }
        public RowHeaderAppearanceConstants RowHeaderAppearance { get; set; }
        public NoFocusStyleConstants NoFocusStyle { get; set; }
        public ItemStyleConstants ItemStyle { get; set; }
        public SelectStyleConstants SelectStyle { get; set; }
        public TreeLineStyleConstants TreeLineStyle { get; set; }
        public GridStyleConstants GridStyle { get; set; }
        public MultiSelectConstants MultiSelect { get; set; }
        public DragMethodConstants DragMethod { get; set; }
        public DropHighlightStyleConstants DropHighlightStyle { get; set; }
        public ColumnSortConstants ColumnSort { get; set; }
        public TriStateConstants Sorted { get; set; }

        /// <summary>Manual drop mode lets the control take drops and raise OLEDragOver and OLEDragDrop.</summary>
        public OLEDropModeConstants OLEDropMode
        {
            get => oleDropMode;
            set { oleDropMode = value; AllowDrop = value != 0; }
        }
        private OLEDropModeConstants oleDropMode;

        private IEnumerable<int> SelectedRows => Enumerable.Range(0, rows.Count).Where(i => rows[i].Selected);

        private Cell CellOf(int row, short col) => rows[row].Cells.TryGetValue(col, out var cell) ? cell : null;

        private Cell EnsureCell(int row, short col)
        {
            if (!rows[row].Cells.TryGetValue(col, out var cell)) rows[row].Cells[col] = cell = new Cell();
            return cell;
        }

        private void Redraw()
        {
            if (!bulkUpdate && reDraw) Invalidate();
        }

        private void SetSelected(int index, bool value)
        {
            // A row that is not there (the first row of an empty grid) is not selected; the control ignores it.
            if (index < 0 || index >= rows.Count) return;
            if (value && MultiSelect == 0)
            {
                // One row at a time: the row selected is the current row.
                foreach (var row in rows) row.Selected = false;
                listIndex = index;
            }
            rows[index].Selected = value;
            Redraw();
        }

        private int ParentOf(int index)
        {
            for (int i = index - 1; i >= 0; i--) if (rows[i].Level < rows[index].Level) return i;
            return -1;
        }

        /// <summary>The number of rows after index whose level is higher: its dependents at every depth.</summary>
        private int DependentsOf(int index)
        {
            int count = 0;
            for (int i = index + 1; i < rows.Count && rows[i].Level > rows[index].Level; i++) count++;
            return count;
        }

        /// <summary>Adds a row at the end and returns its index.</summary>
        public int AddItem(string text) => InsertItem(rows.Count, text);

        /// <summary>Inserts a row before index (at the end when index is past it) and returns its index.</summary>
        public int InsertItem(int index, string text)
        {
            index = Math.Max(0, Math.Min(index, rows.Count));
            var row = new Row();
            row.Cells[0] = new Cell { Text = text ?? string.Empty };
            rows.Insert(index, row);
            if (listIndex >= index) listIndex++;
            Redraw();
            return index;
        }

        public void RemoveItem(int index)
        {
            rows.RemoveAt(index);
            if (listIndex >= rows.Count || listIndex > index) listIndex--;
            Redraw();
        }

        public void DeleteDependents(int index)
        {
            rows.RemoveRange(index + 1, DependentsOf(index));
            if (listIndex >= rows.Count) listIndex = rows.Count - 1;
            Redraw();
        }

        public void Clear()
        {
            EndEdit(false);
            rows.Clear();
            listIndex = -1;
            topIndex = 0;
            Redraw();
        }

        public void Expand(int index, bool recursive, bool makeVisible)
        {
            rows[index].Expanded = true;
            for (int i = index + 1; recursive && i <= index + DependentsOf(index); i++) rows[i].Expanded = true;
            if (makeVisible) MakeRowVisible(index + DependentsOf(index));
            Redraw();
        }

        public void Collapse(int index, bool recursive)
        {
            if (index < 0) return;
            rows[index].Expanded = false;
            for (int i = index + 1; recursive && i <= index + DependentsOf(index); i++) rows[i].Expanded = false;
            Redraw();
        }

        /// <summary>The first row from start whose text in col equals text, ignoring case, or -1.</summary>
        public int FindStringExact([Optional, DefaultParameterValue(0)] int start, short col, string text)
        {
            for (int i = Math.Max(0, start); i < rows.Count; i++)
                if (string.Equals(CellText[i, col], text, StringComparison.OrdinalIgnoreCase)) return i;
            return -1;
        }

        /// <summary>The first row from start whose ItemData is data, or -1.</summary>
        public int FindItemData(int start, int data)
        {
            for (int i = Math.Max(0, start); i < rows.Count; i++) if (rows[i].Data == data) return i;
            return -1;
        }

        public void MoveColumn(short column, short position)
        {
            displayOrder.Remove(column);
            displayOrder.Insert(Math.Max(0, Math.Min(position, displayOrder.Count)), column);
            Redraw();
        }

        /// <summary>The width that shows the header and every cell of the column in full.</summary>
        public float CalcOptimalColumnWidth(short col)
        {
            using (var g = CreateGraphics())
            {
                float width = g.MeasureString(columns[col].Text, Font).Width + (columns[col].Picture?.Width ?? 0);
                for (int i = 0; i < rows.Count; i++)
                {
                    var cell = CellOf(i, col);
                    if (cell == null) continue;
                    float w = g.MeasureString(cell.Text, cell.Font ?? Font).Width + (cell.Picture != null ? cell.Picture.Width + 2 : 0);
                    if (col == displayOrder[0]) w += rows[i].Level * Indent + Indent + (rows[i].Picture?.Width ?? 0);
                    width = Math.Max(width, w);
                }
                return (float)Math.Ceiling(width) + 4;
            }
        }

        public void MakeColumnOptimal(short col) => ColumnWidth[col] = CalcOptimalColumnWidth(col);

        /// <summary>No row header is drawn here, so there is nothing to fit.</summary>
        public void MakeRowHeaderOptimal()
        {
        }

        public void MakeRowVisible(int index)
        {
            var visible = VisibleRows();
            int at = visible.IndexOf(index);
            if (at < 0) return;
            int first = visible.IndexOf(topIndex);
            int count = Math.Max(1, (ClientSize.Height - HeaderHeight) / RowHeight);
            if (first < 0 || at < first) topIndex = index;
            else if (at >= first + count) topIndex = visible[at - count + 1];
            Redraw();
        }

        public void MakeCellVisible(int index, short col)
        {
            MakeRowVisible(index);
            int left = ColumnLeft(col) + horizontalOffset;
            int right = left + (int)columns[col].Width;
            if (left < horizontalOffset) HorizontalOffset = left;
            else if (right > horizontalOffset + ClientSize.Width) HorizontalOffset = right - ClientSize.Width;
        }

        /// <summary>
        /// Sorts the direct dependents of index (the top-level rows for -1), each with its own dependents, by the
        /// text in col: as text or numbers, ascending or descending, or through SortCompare for the custom type.
        /// </summary>
        public void SortDependents([Optional, DefaultParameterValue(-1)] int index, short col, SortTypeConstants sortType = SortTypeConstants.SortTypeAscending)
        {
            if (sortType == SortTypeConstants.mpsSortNone) return;
            short level = index < 0 ? (short)0 : (short)(rows[index].Level + 1);
            int start = index + 1, end = index < 0 ? rows.Count : index + 1 + DependentsOf(index);
            var blocks = new List<List<Row>>();
            for (int i = start; i < end; i++)
            {
                if (rows[i].Level <= level || blocks.Count == 0) blocks.Add(new List<Row>());
                blocks[blocks.Count - 1].Add(rows[i]);
            }
            Comparison<List<Row>> compare = (a, b) =>
            {
                string x = a[0].Cells.TryGetValue(col, out var ca) ? ca.Text : string.Empty;
                string y = b[0].Cells.TryGetValue(col, out var cb) ? cb.Text : string.Empty;
                switch (sortType)
                {
                    case SortTypeConstants.SortTypeCustom:
                        var e = new _IMpsTreeGridEvents_SortCompareEvent(x, y, 0);
                        SortCompare?.Invoke(this, e);
                        return e.retVal;
                    case SortTypeConstants.mpsSortNumeric:
                        return Number(x).CompareTo(Number(y));
                    case SortTypeConstants.mpsSortNumericLevelReverse:
                        return Number(y).CompareTo(Number(x));
                    case SortTypeConstants.SortTypeDescending:
                        return string.Compare(y, x, StringComparison.CurrentCultureIgnoreCase);
                    default:
                        return string.Compare(x, y, StringComparison.CurrentCultureIgnoreCase);
                }
            };
            var sorted = blocks.Select((b, i) => (b, i)).OrderBy(p => p.b, Comparer<List<Row>>.Create(compare)).ThenBy(p => p.i).SelectMany(p => p.b).ToList();
            var caret = listIndex >= 0 ? rows[listIndex] : null;
            rows.RemoveRange(start, end - start);
            rows.InsertRange(start, sorted);
            if (caret != null) listIndex = rows.IndexOf(caret);
            Redraw();
        }

        private static double Number(string text) =>
            double.TryParse(text.Trim().TrimEnd('%'), NumberStyles.Any, CultureInfo.CurrentCulture, out double n) ? n : double.MinValue;

        /// <summary>Opens a text box over the cell; Enter or leaving it ends the edit, Escape cancels it.</summary>
        public void StartEdit(int index, short col = 0)
        {
            if (index < 0 || index >= rows.Count) return;
            var box = new TextBox { Text = CellText[index, col], BorderStyle = BorderStyle.FixedSingle };
            StartEditor(box, index, col);
            if (editSelection is Point at) box.Select(Math.Min(at.X, box.TextLength), at.Y);
            editSelection = null;
        }

        /// <summary>Opens a list of the choices (items split at delimiter) over the cell, as StartEdit does.</summary>
        public void StartCombo(int index, short col, string items, string delimiter)
        {
            if (index < 0 || index >= rows.Count) return;
            var combo = new ComboBox { DropDownStyle = ComboBoxStyle.DropDown };
            combo.Items.AddRange((items ?? string.Empty).Split(new[] { delimiter }, StringSplitOptions.RemoveEmptyEntries));
            combo.Text = CellText[index, col];
            StartEditor(combo, index, col);
        }

        /// <summary>Places the caret of the open text box, or of the next one StartEdit opens (from start, length characters selected).</summary>
        public void SetCellEditSelection(int start, int length)
        {
            if (editor is TextBox box) box.Select(Math.Min(start, box.TextLength), length);
            else editSelection = new Point(start, length);
        }

        private void StartEditor(Control control, int index, short col)
        {
            EndEdit(false);
            MakeCellVisible(index, col);
            editRow = index;
            editCol = col;
            editor = control;
            var bounds = CellBounds(index, col);
            control.Bounds = new Rectangle(bounds.X, bounds.Y, Math.Max(bounds.Width, 40), Math.Max(bounds.Height, control.PreferredSize.Height));
            control.KeyDown += (s, e) =>
            {
                if (e.KeyCode == Keys.Enter) { EndEdit(true); e.Handled = e.SuppressKeyPress = true; }
                else if (e.KeyCode == Keys.Escape) { EndEdit(false); e.Handled = e.SuppressKeyPress = true; }
            };
            control.Leave += (s, e) => EndEdit(true);
            Controls.Add(control);
            control.Focus();
        }

        /// <summary>Ends the open edit: accepted, AfterEdit may still cancel it; PostEdit tells the outcome.</summary>
        public void EndEdit(bool accept = true)
        {
            var control = editor;
            if (control == null) return;
            editor = null;
            bool accepted = false;
            if (accept)
            {
                var e = new _IMpsTreeGridEvents_AfterEditEvent(editRow, editCol, control.Text, false);
                var edited = editRow < rows.Count ? rows[editRow] : null;
                AfterEdit?.Invoke(this, e);
                if (!e.cancel && editRow < rows.Count)
                {
                    // A handler that rebuilt or re-sorted the list has shown the new text itself.
                    if (rows[editRow] == edited) CellText[editRow, editCol] = e.newString;
                    accepted = true;
                }
            }
            Controls.Remove(control);
            control.Dispose();
            PostEdit?.Invoke(this, new _IMpsTreeGridEvents_PostEditEvent(editRow, editCol, accepted));
            Focus();
        }

        // Layout: an optional header row, then the visible rows from TopIndex, columns in display order.
        private int RowHeight => Math.Max(Font.Height, 16) + 4;
        private int HeaderHeight => ColHeaderAppearance == HeaderAppearanceConstants.NoHeaderAppearance ? 0 : RowHeight;

        private List<int> VisibleRows()
        {
            var visible = new List<int>();
            int hiddenBelow = int.MaxValue;
            for (int i = 0; i < rows.Count; i++)
            {
                if (rows[i].Level > hiddenBelow) continue;
                hiddenBelow = int.MaxValue;
                visible.Add(i);
                if (!rows[i].Expanded) hiddenBelow = rows[i].Level;
            }
            return visible;
        }

        private int ColumnLeft(short col)
        {
            int x = -horizontalOffset;
            foreach (var c in displayOrder)
            {
                if (c == col) return x;
                x += (int)columns[c].Width;
            }
            return x;
        }

        private Rectangle CellBounds(int row, short col)
        {
            var visible = VisibleRows();
            int first = Math.Max(0, visible.IndexOf(topIndex));
            int y = HeaderHeight + (visible.IndexOf(row) - first) * RowHeight;
            return new Rectangle(ColumnLeft(col), y, (int)columns[col].Width, RowHeight);
        }

        /// <summary>The row (-1 for the header or below the rows) and column at a client point.</summary>
        private (int row, short col) HitTest(Point p)
        {
            short col = -1;
            int x = -horizontalOffset;
            foreach (var c in displayOrder)
            {
                if (p.X >= x && p.X < x + columns[c].Width) { col = c; break; }
                x += (int)columns[c].Width;
            }
            if (p.Y < HeaderHeight) return (-1, col);
            var visible = VisibleRows();
            int at = Math.Max(0, visible.IndexOf(topIndex)) + (p.Y - HeaderHeight) / RowHeight;
            return (at < visible.Count ? visible[at] : -1, col);
        }

        private bool HasDependents(int index) => index + 1 < rows.Count && rows[index + 1].Level > rows[index].Level;

        private static Color FromOle(uint color) => ColorTranslator.FromOle((int)color);

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            int header = HeaderHeight, height = RowHeight;
            if (header > 0)
                using (var back = new SolidBrush(ColHeaderBackColor))
                    foreach (var c in displayOrder)
                    {
                        var r = new Rectangle(ColumnLeft(c), 0, (int)columns[c].Width, header);
                        g.FillRectangle(back, r);
                        g.DrawRectangle(SystemPens.ControlDark, r);
                        int textLeft = r.Left + 2;
                        if (columns[c].Picture != null)
                        {
                            int px = columns[c].PictureAlign == AlignConstants.CenterRightAlign ? r.Right - columns[c].Picture.Width - 2 : r.Left + 2;
                            g.DrawImage(columns[c].Picture, px, r.Top + 2);
                            if (columns[c].PictureAlign != AlignConstants.CenterRightAlign) textLeft += columns[c].Picture.Width + 2;
                        }
                        TextRenderer.DrawText(g, columns[c].Text, Font, new Rectangle(textLeft, r.Top, r.Right - textLeft, r.Height), ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
                    }
            var visible = VisibleRows();
            int y = header;
            for (int at = Math.Max(0, visible.IndexOf(topIndex)); at < visible.Count && y < ClientSize.Height; at++, y += height)
            {
                int i = visible[at];
                var row = rows[i];
                bool first = true;
                foreach (var c in displayOrder)
                {
                    var r = new Rectangle(ColumnLeft(c), y, (int)columns[c].Width, height);
                    var cell = CellOf(i, c);
                    var back = row.Selected ? SelectBackColor : cell?.BackColor is uint b ? FromOle(b) : i % 2 == 0 ? BackColorEven : BackColorOdd;
                    using (var brush = new SolidBrush(back)) g.FillRectangle(brush, r);
                    if (i == dropHighlight) g.DrawRectangle(Pens.Black, r.X, r.Y, r.Width - 1, r.Height - 1);
                    int left = r.Left + 2;
                    if (first)
                    {
                        left += row.Level * Indent;
                        if (HasDependents(i)) g.DrawString(row.Expanded ? "-" : "+", Font, Brushes.Black, left, r.Top + 1);
                        left += Indent;
                        if (row.Picture != null) { g.DrawImage(row.Picture, left, r.Top + 2, 16, 16); left += 18; }
                        first = false;
                    }
                    if (cell == null) continue;
                    if (cell.Picture != null) { g.DrawImage(cell.Picture, left, r.Top + 2, Math.Min(16, cell.Picture.Width), Math.Min(16, cell.Picture.Height)); left += 18; }
                    var style = columns[c].TextStyle | columns[c].Style;
                    if ((style & TextStyleConstants.Hidden) != 0) continue;
                    var flags = TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis
                        | ((style & TextStyleConstants.MPS_TEXTCENTER) != 0 ? TextFormatFlags.HorizontalCenter : (style & TextStyleConstants.ltvwTextRight) != 0 ? TextFormatFlags.Right : 0);
                    var fore = row.Selected ? SystemColors.HighlightText : cell.ForeColor is uint f ? FromOle(f) : ForeColor;
                    TextRenderer.DrawText(g, cell.Text, cell.Font ?? Font, new Rectangle(left, r.Top, r.Right - left, r.Height), fore, flags);
                }
                if (i == listIndex && ShowFocusRectangle && Focused)
                    ControlPaint.DrawFocusRectangle(g, new Rectangle(0, y, ClientSize.Width, height));
            }
        }

        private static ButtonConstants ButtonOf(MouseButtons button) =>
            (button & MouseButtons.Right) != 0 ? ButtonConstants.eButtonRight : (button & MouseButtons.Middle) != 0 ? (ButtonConstants)4 : ButtonConstants.LeftButton;

        private static short ShiftOf(Keys modifiers) =>
            (short)(((modifiers & Keys.Shift) != 0 ? 1 : 0) | ((modifiers & Keys.Control) != 0 ? 2 : 0) | ((modifiers & Keys.Alt) != 0 ? 4 : 0));

        /// <summary>Moves the caret to index as the user does, raising CaretChange and SelectionChanged.</summary>
        private void MoveCaret(int index, bool extend)
        {
            if (index < 0 || index >= rows.Count) return;
            bool caretChanged = index != listIndex;
            var before = SelectedRows.ToList();
            if (extend && MultiSelect != 0) rows[index].Selected = !rows[index].Selected;
            else
            {
                foreach (var row in rows) row.Selected = false;
                rows[index].Selected = true;
            }
            listIndex = index;
            MakeRowVisible(index);
            Redraw();
            if (caretChanged) CaretChange?.Invoke(this, new _IMpsTreeGridEvents_CaretChangeEvent(index));
            if (!before.SequenceEqual(SelectedRows)) SelectionChanged?.Invoke(this, EventArgs.Empty);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Focus();
            clickAgain.Stop();
            var (row, col) = HitTest(e.Location);
            dragStart = null;
            if (row < 0 && e.Y < HeaderHeight)
            {
                foreach (var c in displayOrder)
                    if (Math.Abs(e.X - (ColumnLeft(c) + (int)columns[c].Width)) <= 3)
                    {
                        resizeColumn = c;
                        resizeStartX = e.X - (int)columns[c].Width;
                        Capture = true;
                        return;
                    }
                if (col >= 0) ItemClick?.Invoke(this, new _IMpsTreeGridEvents_ItemClickEvent(-1, col, ButtonOf(e.Button), AreaTypeConstants.MpsColumnLabel));
                return;
            }
            if (row < 0) return;
            var area = AreaTypeConstants.CellArea;
            int glyph = ColumnLeft(displayOrder[0]) + 2 + rows[row].Level * Indent;
            if (col == displayOrder[0] && HasDependents(row) && e.X >= glyph && e.X < glyph + Indent)
            {
                area = AreaTypeConstants.ltvwHotSpot;
                rows[row].Expanded = !rows[row].Expanded;
                Redraw();
            }
            else if (col >= 0 && CellOf(row, col)?.Picture != null)
                area = AreaTypeConstants.TG_AREA_CELLPIC;
            else if (col == displayOrder[0])
                area = AreaTypeConstants.MpsItemLabel;
            bool again = row == listIndex && rows[row].Selected && e.Button == MouseButtons.Left;
            MoveCaret(row, (ModifierKeys & (Keys.Control | Keys.Shift)) != 0);
            if (col < 0) return;
            ItemClick?.Invoke(this, new _IMpsTreeGridEvents_ItemClickEvent(row, col, ButtonOf(e.Button), area));
            if (again && e.Clicks == 1)
            {
                clickAgain.Tag = new _IMpsTreeGridEvents_ItemClickAgainEvent(row, col, ButtonOf(e.Button));
                clickAgain.Interval = SystemInformation.DoubleClickTime;
                clickAgain.Start();
            }
            if (e.Button == MouseButtons.Left && DragMethod != 0) dragStart = e.Location;
        }

        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            base.OnMouseDoubleClick(e);
            clickAgain.Stop();
            var (row, col) = HitTest(e.Location);
            if (row >= 0) ItemDblClick?.Invoke(this, new _IMpsTreeGridEvents_ItemDblClickEvent(row, col, ButtonOf(e.Button)));
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            MouseMoveEvent?.Invoke(this, new _IMpsTreeGridEvents_MouseMoveEvent((short)ButtonOf(e.Button), ShiftOf(ModifierKeys), e.X, e.Y));
            if (resizeColumn >= 0)
            {
                ColumnWidth[(short)resizeColumn] = Math.Max(4, e.X - resizeStartX);
                return;
            }
            if (dragStart is Point start && (Math.Abs(e.X - start.X) > SystemInformation.DragSize.Width || Math.Abs(e.Y - start.Y) > SystemInformation.DragSize.Height))
            {
                dragStart = null;
                StartDrag();
                return;
            }
            var (row, col) = HitTest(e.Location);
            if ((row, col) == toolTipCell) return;
            toolTipCell = (row, col);
            if (row < 0 || col < 0)
            {
                toolTip.SetToolTip(this, string.Empty);
                return;
            }
            var tip = new _IMpsTreeGridEvents_ToolTipCellEvent(row, col, CellText[row, col]);
            ToolTipCell?.Invoke(this, tip);
            toolTip.SetToolTip(this, tip.text ?? string.Empty);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            dragStart = null;
            Capture = false;
            if (resizeColumn >= 0)
            {
                resizeColumn = -1;
                ColumnSize?.Invoke(this, EventArgs.Empty);
            }
            MouseUpEvent?.Invoke(this, new _IMpsTreeGridEvents_MouseUpEvent((short)ButtonOf(e.Button), ShiftOf(ModifierKeys), e.X, e.Y));
        }

        // Grown so that rows scrolled out above would leave room below the last row, the list scrolls back to fill it.
        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            var visible = VisibleRows();
            int first = visible.IndexOf(topIndex), count = Math.Max(1, (ClientSize.Height - HeaderHeight) / RowHeight);
            if (first > 0 && visible.Count - first < count) topIndex = visible[Math.Max(0, visible.Count - count)];
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            var visible = VisibleRows();
            int at = Math.Max(0, visible.IndexOf(topIndex)) - Math.Sign(e.Delta) * 3;
            if (visible.Count > 0) TopIndex = visible[Math.Max(0, Math.Min(at, visible.Count - 1))];
        }

        // The native control's keys, its edit box's too, go to its own events only, not to a form's KeyPreview.
        protected override bool ProcessKeyMessage(ref Message m) => ProcessKeyEventArgs(ref m);

        protected override bool ProcessKeyPreview(ref Message m) => false;

        protected override bool IsInputKey(Keys keyData) =>
            (keyData & Keys.KeyCode) is Keys.Up or Keys.Down or Keys.Left or Keys.Right or Keys.Home or Keys.End or Keys.PageUp or Keys.PageDown || base.IsInputKey(keyData);

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            var args = new _IMpsTreeGridEvents_KeyDownEvent((short)e.KeyCode, ShiftOf(e.Modifiers));
            KeyDownEvent?.Invoke(this, args);
            if (args.keyCode == 0) return;
            var visible = VisibleRows();
            int at = visible.IndexOf(listIndex), page = Math.Max(1, (ClientSize.Height - HeaderHeight) / RowHeight);
            int target = e.KeyCode switch
            {
                Keys.Up => at - 1,
                Keys.Down => at + 1,
                Keys.PageUp => at - page,
                Keys.PageDown => at + page,
                Keys.Home => 0,
                Keys.End => visible.Count - 1,
                _ => int.MinValue,
            };
            if (target != int.MinValue && visible.Count > 0) MoveCaret(visible[Math.Max(0, Math.Min(target, visible.Count - 1))], e.Shift);
            else if (listIndex >= 0 && (e.KeyCode == Keys.Left || e.KeyCode == Keys.Right) && HasDependents(listIndex))
            {
                rows[listIndex].Expanded = e.KeyCode == Keys.Right;
                Redraw();
            }
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            KeyPressEvent?.Invoke(this, new _IMpsTreeGridEvents_KeyPressEvent((short)e.KeyChar));
        }

        protected override void OnKeyUp(KeyEventArgs e)
        {
            base.OnKeyUp(e);
            KeyUpEvent?.Invoke(this, new _IMpsTreeGridEvents_KeyUpEvent((short)e.KeyCode, ShiftOf(e.Modifiers)));
        }

        /// <summary>
        /// Starts dragging the selected rows: OLEStartDrag fills the data (formats set without data are asked for
        /// through OLESetData), then the data goes to the drop target.
        /// </summary>
        private void StartDrag()
        {
            var data = new TreeGridDataObject();
            var start = new _IMpsTreeGridEvents_OLEStartDragEvent(data, (int)DragDropEffects.Copy);
            OLEStartDrag?.Invoke(this, start);
            foreach (var format in data.Pending())
                OLESetData?.Invoke(this, new _IMpsTreeGridEvents_OLESetDataEvent(data, format));
            if (data.IsEmpty) return;
            DoDragDrop(data.ToDataObject(), (DragDropEffects)start.allowedEffects);
        }

        protected override void OnDragOver(DragEventArgs drgevent)
        {
            base.OnDragOver(drgevent);
            var over = new _IMpsTreeGridEvents_OLEDragOverEvent(new TreeGridDataObject(drgevent.Data), (int)drgevent.AllowedEffect);
            DropHighlight = HitTest(PointToClient(new Point(drgevent.X, drgevent.Y))).row;
            OLEDragOver?.Invoke(this, over);
            drgevent.Effect = (DragDropEffects)over.effect & drgevent.AllowedEffect;
        }

        protected override void OnDragLeave(EventArgs e)
        {
            base.OnDragLeave(e);
            DropHighlight = -1;
        }

        protected override void OnDragDrop(DragEventArgs drgevent)
        {
            base.OnDragDrop(drgevent);
            DropHighlight = HitTest(PointToClient(new Point(drgevent.X, drgevent.Y))).row;
            var drop = new _IMpsTreeGridEvents_OLEDragDropEvent(new TreeGridDataObject(drgevent.Data), (int)drgevent.Effect);
            OLEDragDrop?.Invoke(this, drop);
            drgevent.Effect = (DragDropEffects)drop.effect;
            DropHighlight = -1;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                toolTip.Dispose();
                clickAgain.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
