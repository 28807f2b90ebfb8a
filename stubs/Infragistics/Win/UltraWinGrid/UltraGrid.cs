// Stand-in for Infragistics.Win.UltraWinGrid.UltraGrid: a data grid shown through a plain WinForms
// DataGridView. The grid keeps its own layout (bands, columns), rows and cells as callers use them.
// Setting DataSource (any IList or IListSource) lays out band 0 with a bound column per property of
// the items (designer columns of the same key take the property; where none has a property's key, the list's columns
// replace them), raises InitializeLayout, makes a
// row per item and raises InitializeRow for each (the list shown, set again, keeps its rows and cells and
// reads the list again); a data source set by the designer (between BeginInit
// and EndInit) is bound so when the grid comes to be shown or its rows are asked for. The shown columns and
// rows, the cell texts, value lists, activation and selection are mirrored into the DataGridView; what the user edits there goes
// back into the cells (and so into the bound items). Clicking, moving and editing raise the grid's
// events: AfterRowActivate, AfterCellActivate, AfterCellListCloseUp (a cell's drop-down closed),
// BeforeEnterEditMode (a cancel keeps the cell out of edit mode), BeforeExitEditMode, KeyDown and KeyPress (also
// for the keys typed into a cell's editor), MouseDown;
// CellChange as the edited text changes (an entry picked in a cell's list, by mouse or keys, raises CellListSelect and then
// CellChange, in an open list as the list closes),
// CellDataError for text the column's type or range does not take (the cell keeps its value; the edit stays unless the handler ends it), AfterRowUpdate when an edit reached the row's item, and
// ClickCellButton for a click on a cell of an EditButton column; AfterSelectChange when the user selected other rows
// (Ctrl+click and Shift+click select several, unless SelectTypeRow is Single or None, and start no edit);
// DoubleClick for a double click in the grid (a click on an editable cell starts its editing, its editor focused, only
// once the time of a double click has passed, so that a double click raises DoubleClick before any edit starts); BeforeCellListDropDown
// as a cell's drop-down is opened (a cancel keeps it closed; the drop-down shows the list as the handlers left it).
// Deleting a row raises BeforeRowsDeleted (a cancel keeps it) and AfterRowsDeleted.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
    public class UltraGrid : UltraGridBase, ISupportInitialize
    {
        private readonly GridView view;
        private readonly HashSet<Control> hookedEditors = new HashSet<Control>();
        private readonly HashSet<UltraGridRow> changedRows = new HashSet<UltraGridRow>();
        private readonly HashSet<UltraGridCell> changedCells = new HashSet<UltraGridCell>();
        private object dataSource;
        private object laidOutSource;
        private UltraGridBand designedBand;
        private List<UltraGridColumn> designedColumns;
        private ValueList editingValueList;
        private int suspended;
        private int writingView;
        private bool viewOutdated;
        private bool exitingEditMode;
        private int committingView;
        private IBindingList boundList;
        private UltraGridRow activeRow;
        /// <summary>A click on an editable cell starts its editing once the time of a double click has passed (unless
        /// the user went on elsewhere, or pressed a mouse button on a grid meanwhile).</summary>
        private readonly Timer clickEdit = new Timer { Interval = SystemInformation.DoubleClickTime };
        private DataGridViewCell clickedCell;
        private MouseEventArgs mouseDown;
        private static UltraGrid pendingClickEdit;
        private int exitEditModeRaised;

        public UltraGrid()
        {
            // The view takes the focus and the keys: a container that selects its first control (as a form made active
            // again after a message box does) selects the view, not the grid around it.
            SetStyle(ControlStyles.Selectable, false);
            DisplayLayout = new UltraGridLayout(this);
            rows = new RowsCollection(this);
            Selected = new Selected(this);
            view = new GridView(this)
            {
                Dock = DockStyle.Fill,
                AllowUserToAddRows = false,
                AllowUserToDeleteRows = false,
                AllowUserToResizeRows = false,
                SelectionMode = DataGridViewSelectionMode.FullRowSelect,
                MultiSelect = true,
                EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2,
                BackgroundColor = SystemColors.Window
            };
            view.CurrentCellChanged += ViewCurrentCellChanged;
            view.CellClick += ViewCellClick;
            view.SelectionChanged += ViewSelectionChanged;
            view.CellValueChanged += ViewCellValueChanged;
            view.CellBeginEdit += ViewCellBeginEdit;
            view.EditingControlShowing += ViewEditingControlShowing;
            view.CellEndEdit += ViewCellEndEdit;
            view.CellValidating += ViewCellValidating;
            view.DoubleClick += (sender, e) => { clickEdit.Stop(); OnDoubleClick(e); };
            view.MouseDown += (sender, e) => { pendingClickEdit?.clickEdit.Stop(); mouseDown = e; OnMouseDown(e); };
            clickEdit.Tick += ClickEditTick;
            view.KeyDown += (sender, e) => OnKeyDown(e);
            view.KeyPress += (sender, e) => OnKeyPress(e);
            view.DataError += (sender, e) => e.ThrowException = false;
            Controls.Add(view);
        }

        public event InitializeLayoutEventHandler InitializeLayout;

        public event InitializeRowEventHandler InitializeRow;

        public event CellEventHandler AfterCellListCloseUp;

        public event EventHandler AfterCellActivate;

        public event EventHandler AfterRowActivate;

        public event CancelEventHandler BeforeEnterEditMode;

        public event BeforeExitEditModeEventHandler BeforeExitEditMode;

        public event CellEventHandler CellChange;

        public event CellDataErrorEventHandler CellDataError;

        public event CellEventHandler ClickCellButton;

        public event RowEventHandler AfterRowUpdate;

        public event EventHandler AfterExitEditMode;

        public event CellEventHandler AfterCellUpdate;

        public event CancelableCellEventHandler BeforeCellActivate;

        public event AfterSelectChangeEventHandler AfterSelectChange;

        public event DoubleClickRowEventHandler DoubleClickRow;

        public event BeforeSortChangeEventHandler BeforeSortChange;

        public event CancelableCellEventHandler BeforeCellListDropDown;

        /// <summary>Raised when an entry of a cell's drop-down list is chosen.</summary>
        public event CellEventHandler CellListSelect;

        public event BeforeRowsDeletedEventHandler BeforeRowsDeleted;

        public event EventHandler AfterRowsDeleted;

        /// <summary>Raised when the user starts dragging selected rows (a cancel stops the drag).</summary>
        public event CancelEventHandler SelectionDrag;

        /// <summary>Raised when the mouse enters or leaves a drawn part of the grid (parts are made only where a filter is set).</summary>
        public event UIElementEventHandler MouseEnterElement;

        public event UIElementEventHandler MouseLeaveElement;

        /// <summary>Raised before columns are moved; a cancel keeps them where they were.</summary>
        public event BeforeColPosChangedEventHandler BeforeColPosChanged;

        public override UltraGridLayout DisplayLayout { get; }

        /// <summary>Whether a row meets the filters of its band.</summary>
        internal bool PassesFilters(UltraGridRow row)
        {
            return DisplayLayout.Bands.Count == 0 || DisplayLayout.Bands[0].ColumnFilters.Pass(row);
        }

        internal bool MultiSelectRows
        {
            set { view.MultiSelect = value; }
        }

        /// <summary>The rows; asking for them binds the data source that the designer set, where the grid was not yet shown.</summary>
        public RowsCollection Rows
        {
            get
            {
                if (pendingBind)
                {
                    Bind(true);
                }

                return rows;
            }
        }

        private readonly RowsCollection rows;

        public Selected Selected { get; }

        /// <summary>The active row; setting it (null included) activates the row without a cell.</summary>
        public UltraGridRow ActiveRow
        {
            get { return activeRow; }
            set { SetActive(value, value != null && value == activeRow ? ActiveCell : null); }
        }

        /// <summary>The active cell; setting it activates the cell (and its row), null leaves the row without a cell.</summary>
        public UltraGridCell ActiveCell
        {
            get { return activeCell; }
            set
            {
                if (value == null)
                {
                    SetActive(activeRow, null);
                }
                else
                {
                    ActivateCell(value);
                }
            }
        }

        private UltraGridCell activeCell;

        public UpdateMode UpdateMode { get; set; }

        public DefaultableBoolean UseFlatMode { get; set; }

        /// <summary>The list shown; setting another list lays the grid out anew for its items, setting the list shown again
        /// reads its rows again (its rows and cells keep what code gave them, as DataBind).</summary>
        public object DataSource
        {
            get { return dataSource; }
            set
            {
                dataSource = value;
                if (!initializing)
                {
                    DataBind();
                }
            }
        }

        /// <summary>Reads the rows from the data source again (laying the grid out if it was not yet).</summary>
        public void DataBind()
        {
            Bind(!ReferenceEquals(laidOutSource, dataSource));
        }

        /// <summary>Holds back showing changes until EndUpdate.</summary>
        public void BeginUpdate()
        {
            suspended++;
        }

        /// <summary>Reads the rows from the data source again and shows them.</summary>
        public void EndUpdate()
        {
            RefreshRows();
            viewOutdated = true;
            Resume();
        }

        /// <summary>Writes the edited cell's text to the data source; nothing while it is being written (an
        /// AfterCellUpdate handler's call), as the view would commit it again.</summary>
        public void UpdateData()
        {
            if (view.IsCurrentCellInEditMode && committingView == 0)
            {
                view.EndEdit();
            }
        }

        public bool PerformAction(UltraGridAction action)
        {
            return PerformAction(action, false, false);
        }

        public bool PerformAction(UltraGridAction action, bool shiftKeyDown, bool ctlKeyDown)
        {
            if (action == UltraGridAction.ExitEditMode)
            {
                return exitingEditMode || (view.IsCurrentCellInEditMode && view.EndEdit());
            }

            if (action == UltraGridAction.EnterEditMode)
            {
                return view.CurrentCell != null && view.BeginEdit(true);
            }

            return false;
        }

        /// <summary>Adds an item to the end of the bound list (committed at once) and returns its row.</summary>
        internal UltraGridRow AddNewRow()
        {
            var list = (IBindingList)ListBindingHelper.GetList(BoundSource);
            object item = list.AddNew();
            (item as IEditableObject)?.EndEdit();
            RefreshRows();
            return Rows[Rows.Count - 1];
        }

        /// <summary>Removes the row's item from the bound list.</summary>
        internal bool DeleteRow(UltraGridRow row)
        {
            var before = new BeforeRowsDeletedEventArgs(new[] { row }, true);
            BeforeRowsDeleted?.Invoke(this, before);
            if (before.Cancel)
            {
                return false;
            }

            var rowView = row.ListObject as System.Data.DataRowView;
            if (rowView != null)
            {
                rowView.Delete();
            }
            else
            {
                ((IList)ListBindingHelper.GetList(BoundSource)).Remove(row.ListObject);
            }

            RefreshRows();
            AfterRowsDeleted?.Invoke(this, EventArgs.Empty);
            return true;
        }

        internal void OnCellUpdated(UltraGridCell cell)
        {
            AfterCellUpdate?.Invoke(this, new CellEventArgs(cell));
        }

        private void Bind(bool newLayout)
        {
            pendingBind = false;
            suspended++;
            try
            {
                if (newLayout || dataSource == null)
                {
                    Rows.Sync(new object[0]);
                    activeRow = null;
                    activeCell = null;
                    laidOutSource = null;
                }

                if (dataSource == null)
                {
                    return;
                }

                Listen(ListBindingHelper.GetList(BoundSource) as IBindingList);
                if (newLayout)
                {
                    LayOutBand();
                    laidOutSource = dataSource;
                    InitializeLayout?.Invoke(this, new InitializeLayoutEventArgs(DisplayLayout));
                }

                Rows.Sync(ListOf(BoundSource));
            }
            finally
            {
                viewOutdated = true;
                Resume();
            }
        }

        /// <summary>The list shown: a data set shows its first table.</summary>
        private object BoundSource
        {
            get
            {
                var dataSet = dataSource as System.Data.DataSet;
                return dataSet != null && dataSet.Tables.Count > 0 ? dataSet.Tables[0] : dataSource;
            }
        }

        /// <summary>Rows added to or removed from a bound list that tells of its changes, and items changed in it, show at once.</summary>
        private void Listen(IBindingList list)
        {
            if (boundList != null)
            {
                boundList.ListChanged -= BoundListChanged;
            }

            boundList = list;
            if (boundList != null)
            {
                boundList.ListChanged += BoundListChanged;
            }
        }

        private void BoundListChanged(object sender, ListChangedEventArgs e)
        {
            if (e.ListChangedType != ListChangedType.ItemChanged)
            {
                RefreshRows();
            }
            else if (writingView == 0 && e.NewIndex >= 0 && e.NewIndex < boundList.Count)
            {
                // An item changed in code (not through the grid's editor) shows its new values.
                object item = boundList[e.NewIndex];
                UltraGridRow row = Rows.Cast<UltraGridRow>().FirstOrDefault(r => Equals(r.ListObject, item)
                    || r.ListObject is System.Data.DataRowView shown && item is System.Data.DataRowView changed && shown.Row == changed.Row);
                if (row != null)
                {
                    OnRowChanged(row);
                }
            }
        }

        private static IList ListOf(object source)
        {
            object list = ListBindingHelper.GetList(source);
            return list as IList ?? (list as IEnumerable)?.Cast<object>().ToList() ?? new List<object> { list };
        }

        private void LayOutBand()
        {
            // The designer's band is the one there before the first list is bound; the columns the
            // program adds in InitializeLayout go with the list they were added for.
            BandsCollection bands = DisplayLayout.Bands;
            if (designedColumns == null)
            {
                designedBand = bands.Count > 0 ? bands[0] : null;
                designedColumns = designedBand?.Columns.ToList() ?? new List<UltraGridColumn>();
            }

            UltraGridBand band = designedBand ?? new UltraGridBand(ListBindingHelper.GetListName(BoundSource, null), -1);
            // Designer columns none of which is a property of the list were laid out for another list: the list's own take their place.
            PropertyDescriptorCollection properties = ListBindingHelper.GetListItemProperties(BoundSource);
            band.Columns.Reset(properties.Count == 0 || designedColumns.Any(column => properties.Find(column.Key, true) != null) ? designedColumns : new List<UltraGridColumn>());
            foreach (PropertyDescriptor property in properties)
            {
                UltraGridColumn column = band.Columns.Find(property.Name);
                if (column == null)
                {
                    column = new UltraGridColumn(property.Name);
                    band.Columns.Append(column);
                }

                column.PropertyDescriptor = property;
            }

            bands.Reset(band);
        }

        internal void RefreshRows()
        {
            suspended++;
            try
            {
                Rows.Sync(dataSource == null ? (IList)new object[0] : ListOf(BoundSource));
                if (ActiveRow != null && ActiveRow.Index < 0)
                {
                    activeRow = null;
                    activeCell = null;
                }
            }
            finally
            {
                viewOutdated = true;
                Resume();
            }
        }

        internal void FireInitializeRow(UltraGridRow row)
        {
            suspended++;
            try
            {
                InitializeRow?.Invoke(this, new InitializeRowEventArgs(row));
            }
            finally
            {
                changedRows.Add(row);
                Resume();
            }
        }

        private void Resume()
        {
            if (--suspended > 0)
            {
                return;
            }

            if (viewOutdated)
            {
                RefreshView();
                return;
            }

            UltraGridRow[] rows = changedRows.ToArray();
            changedRows.Clear();
            foreach (UltraGridRow row in rows)
            {
                ShowRow(row);
            }

            changedCells.Clear();
        }

        /// <summary>Shows the layout, rows and cells anew in the DataGridView.</summary>
        internal void RefreshView()
        {
            if (suspended > 0 || pendingBind)
            {
                viewOutdated = true;
                return;
            }

            viewOutdated = false;
            changedRows.Clear();
            changedCells.Clear();
            writingView++;
            try
            {
                if (view.IsCurrentCellInEditMode)
                {
                    view.EndEdit();
                }

                view.Rows.Clear();
                view.Columns.Clear();
                ShowLayout();
                UltraGridBand band = DisplayLayout.Bands.Count > 0 ? DisplayLayout.Bands[0] : null;
                if (band == null)
                {
                    return;
                }

                foreach (UltraGridColumn column in band.Columns.Where(c => !c.Hidden).OrderBy(c => c.Header.VisiblePosition))
                {
                    view.Columns.Add(NewViewColumn(column));
                }

                if (view.Columns.Count == 0)
                {
                    return;
                }

                foreach (UltraGridRow row in Rows.Where(r => r.VisibleIndex >= 0))
                {
                    view.Rows[view.Rows.Add()].Tag = row;
                    ShowRow(row);
                }

                DataGridViewRow activeViewRow = ViewRow(ActiveRow);
                if (activeViewRow != null)
                {
                    DataGridViewColumn activeColumn = ViewColumn(ActiveCell?.Column) ?? view.Columns[0];
                    view.CurrentCell = activeViewRow.Cells[activeColumn.Index];
                }

                ShowSelection();
            }
            finally
            {
                writingView--;
            }
        }

        private void ShowLayout()
        {
            UltraGridOverride settings = DisplayLayout.Override;
            view.RowHeadersVisible = settings.RowSelectors != DefaultableBoolean.False;
            view.AutoSizeColumnsMode = DisplayLayout.AutoFitStyle == AutoFitStyle.ResizeAllColumns
                ? DataGridViewAutoSizeColumnsMode.Fill
                : DataGridViewAutoSizeColumnsMode.None;
            if (!DisplayLayout.Appearance.BackColor.IsEmpty)
            {
                view.BackgroundColor = DisplayLayout.Appearance.BackColor;
            }

            Appearance selectedRow = settings.SelectedRowAppearance;
            if (!selectedRow.BackColor.IsEmpty)
            {
                view.DefaultCellStyle.SelectionBackColor = selectedRow.BackColor;
                view.DefaultCellStyle.SelectionForeColor = selectedRow.ForeColor.IsEmpty ? SystemColors.ControlText : selectedRow.ForeColor;
            }
        }

        private static DataGridViewColumn NewViewColumn(UltraGridColumn column)
        {
            DataGridViewColumn viewColumn;
            if (column.Style == ColumnStyle.DropDownList)
            {
                viewColumn = new DataGridViewComboBoxColumn
                {
                    DisplayStyle = column.ButtonDisplayStyle == ButtonDisplayStyle.OnCellActivate
                        ? DataGridViewComboBoxDisplayStyle.Nothing
                        : DataGridViewComboBoxDisplayStyle.DropDownButton
                };
            }
            else
            {
                viewColumn = new DataGridViewTextBoxColumn();
            }

            viewColumn.Tag = column;
            viewColumn.Name = column.Key;
            viewColumn.SortMode = DataGridViewColumnSortMode.NotSortable;
            ShowColumn(column, viewColumn);
            return viewColumn;
        }

        private static void ShowColumn(UltraGridColumn column, DataGridViewColumn viewColumn)
        {
            viewColumn.HeaderText = column.Header.Caption;
            viewColumn.ToolTipText = column.Header.ToolTipText ?? string.Empty;
            if (column.Width > 0)
            {
                viewColumn.Width = column.Width;
                viewColumn.FillWeight = Math.Min(column.Width, 65535);
            }
        }

        private void ShowRow(UltraGridRow row, UltraGridCell changedCell = null)
        {
            DataGridViewRow viewRow = ViewRow(row);
            if (viewRow == null)
            {
                return;
            }

            writingView++;
            try
            {
                foreach (DataGridViewColumn viewColumn in view.Columns)
                {
                    ShowCell(row.Cells[(UltraGridColumn)viewColumn.Tag], viewRow.Cells[viewColumn.Index], changedCell);
                }
            }
            finally
            {
                writingView--;
            }
        }

        /// <summary>Shows a cell; a cell in edit keeps what its editor holds unless its value changed in code (also while the grid
        /// held back showing): then its editor and its view cell show the new value, so that the edit's end tells a change from it.</summary>
        private void ShowCell(UltraGridCell cell, DataGridViewCell viewCell, UltraGridCell changedCell)
        {
            bool editing = view.IsCurrentCellInEditMode && view.CurrentCell == viewCell;
            bool changed = cell == changedCell || changedCells.Contains(cell);
            string text = editing && !changed ? EditorText(cell) ?? cell.DisplayText : cell.DisplayText;
            if (editing)
            {
                ShowInEditor(cell, text);
            }

            if (!editing || changed)
            {
                var comboCell = viewCell as DataGridViewComboBoxCell;
                if (comboCell != null)
                {
                    comboCell.Items.Clear();
                    comboCell.Items.AddRange(ItemTexts(cell.ValueList));
                    if (!comboCell.Items.Contains(text))
                    {
                        comboCell.Items.Add(text);
                    }
                }

                viewCell.Value = text;
                viewCell.ReadOnly = !cell.CanEdit;
            }

            viewCell.ToolTipText = cell.ToolTipText ?? string.Empty;
            viewCell.Style.ForeColor = cell.EffectiveActivation == Activation.Disabled ? SystemColors.GrayText : cell.Appearance.ForeColor;
        }

        private static object[] ItemTexts(IValueList valueList)
        {
            var items = valueList as ValueList;
            return items == null ? new object[0] : items.ValueListItems.Select(item => (object)item.DisplayText).ToArray();
        }

        /// <summary>Keeps the drop-down of the edited cell showing the cell's value list and value.</summary>
        private void ShowInEditor(UltraGridCell cell, string text)
        {
            var editor = view.EditingControl as ComboBox;
            if (editor == null)
            {
                if (view.EditingControl != null)
                {
                    view.EditingControl.Text = text;
                }

                return;
            }

            var valueList = cell.ValueList as ValueList;
            if (valueList != editingValueList)
            {
                if (editingValueList != null)
                {
                    editingValueList.Editor = null;
                }

                editingValueList = valueList;
                if (valueList != null)
                {
                    valueList.Editor = editor;
                }
            }

            object[] texts = ItemTexts(valueList);
            if (!editor.Items.Cast<object>().SequenceEqual(texts))
            {
                editor.Items.Clear();
                editor.Items.AddRange(texts);
            }

            editor.SelectedIndex = Array.IndexOf(texts, text);
        }

        private void ShowSelection()
        {
            writingView++;
            try
            {
                foreach (DataGridViewRow viewRow in view.Rows)
                {
                    viewRow.Selected = ((UltraGridRow)viewRow.Tag).IsSelected;
                }
            }
            finally
            {
                writingView--;
            }
        }

        /// <summary>The view's row of a row: the view shows the rows that are not hidden or filtered out, in order.</summary>
        private DataGridViewRow ViewRow(UltraGridRow row)
        {
            int index = row == null ? -1 : row.VisibleIndex;
            if (index < 0 || index >= view.Rows.Count)
            {
                return null;
            }

            DataGridViewRow viewRow = view.Rows[index];
            return viewRow.Tag == row ? viewRow : null;
        }

        private DataGridViewColumn ViewColumn(UltraGridColumn column)
        {
            return column == null ? null : view.Columns.Cast<DataGridViewColumn>().FirstOrDefault(c => c.Tag == column);
        }

        private static UltraGridCell ModelCell(DataGridViewCell viewCell)
        {
            var row = viewCell?.OwningRow?.Tag as UltraGridRow;
            var column = viewCell?.OwningColumn?.Tag as UltraGridColumn;
            return row == null || column == null ? null : row.Cells[column];
        }

        internal CellDataErrorEventArgs OnCellDataError(bool stayInEditMode = false)
        {
            var error = new CellDataErrorEventArgs { StayInEditMode = stayInEditMode };
            CellDataError?.Invoke(this, error);
            return error;
        }

        internal void OnCellChanged(UltraGridCell cell)
        {
            OnRowChanged(cell.Row, cell);
        }

        internal void OnRowChanged(UltraGridRow row, UltraGridCell changedCell = null)
        {
            if (suspended > 0)
            {
                changedRows.Add(row);
                if (changedCell != null)
                {
                    changedCells.Add(changedCell);
                }
            }
            else
            {
                ShowRow(row, changedCell);
            }
        }

        internal void OnColumnChanged(UltraGridColumn column, bool changesLayout)
        {
            DataGridViewColumn viewColumn = ViewColumn(column);
            if (changesLayout || suspended > 0 || (viewColumn == null && !column.Hidden))
            {
                RefreshView();
                return;
            }

            if (viewColumn != null)
            {
                ShowColumn(column, viewColumn);
                foreach (UltraGridRow row in Rows)
                {
                    ShowRow(row);
                }
            }
        }

        /// <summary>Selects or unselects the row (beside the rows selected, where the user may select several); a row of
        /// Nothing unselects all.</summary>
        internal void SelectRow(UltraGridRow row, bool selected)
        {
            foreach (UltraGridRow other in Rows)
            {
                if (other == row)
                {
                    other.IsSelected = selected;
                }
                else if ((selected && !view.MultiSelect) || row == null)
                {
                    other.IsSelected = false;
                }
            }

            if (!view.MouseDownHandling)
            {
                // A click selects in the view after the clicked cell's activation, and the view's selection comes back here.
                ShowSelection();
            }

            AfterSelectChange?.Invoke(this, new AfterSelectChangeEventArgs(typeof(UltraGridRow)));
        }

        internal void ActivateRow(UltraGridRow row)
        {
            DataGridViewRow viewRow = ViewRow(row);
            if (viewRow != null && suspended == 0 && (view.CurrentCell == null || view.CurrentCell.RowIndex != viewRow.Index))
            {
                if (view.IsCurrentCellInEditMode)
                {
                    view.EndEdit();
                }

                writingView++;
                try
                {
                    view.CurrentCell = viewRow.Cells[view.CurrentCell?.ColumnIndex ?? 0];
                    ShowSelection();
                }
                finally
                {
                    writingView--;
                }
            }

            SetActive(row, row == ActiveRow ? ActiveCell : null);
        }

        private void SetActive(UltraGridRow row, UltraGridCell cell)
        {
            bool rowChanged = row != ActiveRow;
            bool cellChanged = cell != ActiveCell;
            activeRow = row;
            activeCell = cell;
            if (rowChanged && row != null)
            {
                AfterRowActivate?.Invoke(this, EventArgs.Empty);
            }

            if (cellChanged && cell != null)
            {
                AfterCellActivate?.Invoke(this, EventArgs.Empty);
            }
        }

        /// <summary>Opens (or closes) the drop-down of the cell, which becomes the active cell in edit mode.</summary>
        internal void DropDown(UltraGridCell cell, bool droppedDown)
        {
            ActivateCell(cell);
            if (droppedDown && !view.IsCurrentCellInEditMode && cell.CanEdit)
            {
                view.BeginEdit(true);
            }

            var editor = view.EditingControl as ComboBox;
            if (editor != null && IsInEditMode(cell))
            {
                editor.DroppedDown = droppedDown;
            }
        }

        /// <summary>Selects the text of the edited cell.</summary>
        internal void SelectEditorText(UltraGridCell cell)
        {
            var editor = view.EditingControl as TextBox;
            if (editor != null && IsInEditMode(cell))
            {
                editor.SelectAll();
            }
        }

        /// <summary>Takes the row's item out of the bound list, and the row out of the grid.</summary>
        internal bool IsInEditMode(UltraGridCell cell)
        {
            return view.IsCurrentCellInEditMode && ModelCell(view.CurrentCell) == cell;
        }

        /// <summary>Raises BeforeCellActivate; True when a handler cancelled the activation.</summary>
        private bool RaiseBeforeCellActivate(UltraGridCell cell)
        {
            var e = new CancelableCellEventArgs(cell);
            BeforeCellActivate?.Invoke(this, e);
            return e.Cancel;
        }

        internal void ActivateCell(UltraGridCell cell)
        {
            if (cell != ActiveCell && RaiseBeforeCellActivate(cell))
            {
                return;
            }

            ActivateRow(cell.Row);
            DataGridViewRow viewRow = ViewRow(cell.Row);
            DataGridViewColumn viewColumn = ViewColumn(cell.Column);
            if (viewRow != null && viewColumn != null && suspended == 0)
            {
                writingView++;
                try
                {
                    view.CurrentCell = viewRow.Cells[viewColumn.Index];
                    ShowSelection();
                }
                finally
                {
                    writingView--;
                }
            }

            SetActive(cell.Row, cell);
        }

        /// <summary>The editor's text while the cell is edited, else Nothing.</summary>
        internal string EditorText(UltraGridCell cell)
        {
            if (view.IsCurrentCellInEditMode && view.EditingControl != null && ModelCell(view.CurrentCell) == cell)
            {
                return view.EditingControl.Text;
            }

            return null;
        }

        /// <summary>Raises BeforeExitEditMode; True when a handler cancelled leaving edit mode.</summary>
        internal bool RaiseBeforeExitEditMode(bool cancellingEditOperation)
        {
            if (exitingEditMode)
            {
                return false;
            }

            exitingEditMode = true;
            exitEditModeRaised++;
            try
            {
                var e = new BeforeExitEditModeEventArgs(cancellingEditOperation);
                BeforeExitEditMode?.Invoke(this, e);
                return e.Cancel;
            }
            finally
            {
                exitingEditMode = false;
            }
        }

        /// <summary>Enter typed in a cell's editor reaches the grid's KeyPress first; true where a handler took it (ended
        /// the edit, tried to and was refused, or marked the key handled).</summary>
        internal bool RaiseEnterKeyPress()
        {
            int raised = exitEditModeRaised;
            var e = new KeyPressEventArgs('\r');
            OnKeyPress(e);
            return e.Handled || !view.IsCurrentCellInEditMode || exitEditModeRaised != raised;
        }

        private void ViewCurrentCellChanged(object sender, EventArgs e)
        {
            if (writingView == 0)
            {
                UltraGridCell cell = ModelCell(view.CurrentCell);
                if (cell != null && cell != ActiveCell && RaiseBeforeCellActivate(cell))
                {
                    return;
                }

                SetActive(cell?.Row, cell);
            }
        }

        private void ViewCellClick(object sender, DataGridViewCellEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0)
            {
                return;
            }

            DataGridViewCell viewCell = view.Rows[e.RowIndex].Cells[e.ColumnIndex];
            UltraGridCell cell = ModelCell(viewCell);
            if (cell == null)
            {
                return;
            }

            SetActive(cell.Row, cell);
            if (cell.Style == ColumnStyle.EditButton || (cell.Style == ColumnStyle.Default && cell.Column.Style == ColumnStyle.EditButton))
            {
                ClickCellButton?.Invoke(this, new CellEventArgs(cell));
                return;
            }

            if (cell.Column.CellClickAction != CellClickAction.RowSelect && cell.CanEdit && (ModifierKeys & (Keys.Control | Keys.Shift)) == 0
                && view.CurrentCell == viewCell && !view.IsCurrentCellInEditMode && (mouseDown == null || mouseDown.Button == MouseButtons.Left && mouseDown.Clicks < 2))
            {
                clickedCell = viewCell;
                pendingClickEdit = this;
                clickEdit.Stop();
                clickEdit.Start();
            }
        }

        private void ClickEditTick(object sender, EventArgs e)
        {
            clickEdit.Stop();
            if (!IsDisposed && view.ContainsFocus && view.CurrentCell == clickedCell && !view.IsCurrentCellInEditMode && view.BeginEdit(true))
            {
                view.EditingControl?.Focus();
            }
        }

        private void ViewSelectionChanged(object sender, EventArgs e)
        {
            if (writingView > 0)
            {
                return;
            }

            foreach (DataGridViewRow viewRow in view.Rows)
            {
                ((UltraGridRow)viewRow.Tag).IsSelected = viewRow.Selected;
            }

            AfterSelectChange?.Invoke(this, new AfterSelectChangeEventArgs(typeof(UltraGridRow)));
        }

        private void ViewCellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            if (writingView > 0 || e.RowIndex < 0 || e.ColumnIndex < 0)
            {
                return;
            }

            DataGridViewCell viewCell = view.Rows[e.RowIndex].Cells[e.ColumnIndex];
            committingView++;
            try
            {
                ModelCell(viewCell)?.SetValueFromText(Convert.ToString(viewCell.Value));
            }
            finally
            {
                committingView--;
            }
        }

        private void ViewCellBeginEdit(object sender, DataGridViewCellCancelEventArgs e)
        {
            ModelCell(view.Rows[e.RowIndex].Cells[e.ColumnIndex])?.KeepOriginalValue();
            if (writingView > 0)
            {
                return;
            }

            if (view.MouseDownHandling)
            {
                e.Cancel = true;
                return;
            }

            var enter = new CancelEventArgs();
            BeforeEnterEditMode?.Invoke(this, enter);
            e.Cancel = enter.Cancel;
        }

        private void ViewEditingControlShowing(object sender, DataGridViewEditingControlShowingEventArgs e)
        {
            var editor = e.Control as ComboBox;
            if (hookedEditors.Add(e.Control))
            {
                e.Control.KeyDown += (control, key) => OnKeyDown(key);
                e.Control.KeyPress += (control, key) => OnKeyPress(key);
                e.Control.TextChanged += EditorTextChanged;
                if (editor != null)
                {
                    editor.DropDown += EditorDropDown;
                    editor.DropDownClosed += EditorDropDownClosed;
                    // An entry that the keys choose in a closed drop-down list changes the cell's text, which Mono's list does not
                    // tell by TextChanged; one picked in the open list (by mouse or keys) is told as the list closes.
                    editor.SelectedIndexChanged += (control, args) => { var list = (ComboBox)control; if (list.DropDownStyle == ComboBoxStyle.DropDownList && list.Focused && !list.DroppedDown) EditorListSelect(control, args); };
                }
            }

            editingValueList = ModelCell(view.CurrentCell)?.ValueList as ValueList;
            if (editor != null && editingValueList != null)
            {
                editingValueList.Editor = editor;
            }
        }

        private void EditorTextChanged(object sender, EventArgs e)
        {
            UltraGridCell cell = ModelCell(view.CurrentCell);
            if (cell != null && view.IsCurrentCellInEditMode && writingView == 0)
            {
                CellChange?.Invoke(this, new CellEventArgs(cell));
            }
        }

        /// <summary>An entry picked from a cell's list raises CellListSelect, then CellChange.</summary>
        private void EditorListSelect(object sender, EventArgs e)
        {
            UltraGridCell cell = ModelCell(view.CurrentCell);
            if (cell != null && view.IsCurrentCellInEditMode && writingView == 0)
            {
                CellListSelect?.Invoke(this, new CellEventArgs(cell));
            }

            EditorTextChanged(sender, e);
        }

        private void EditorDropDown(object sender, EventArgs e)
        {
            UltraGridCell cell = ModelCell(view.CurrentCell);
            if (cell == null || !view.IsCurrentCellInEditMode)
            {
                return;
            }

            var dropDown = new CancelableCellEventArgs(cell);
            BeforeCellListDropDown?.Invoke(this, dropDown);
            listOpenedOn = ((ComboBox)sender).SelectedIndex;
            if (dropDown.Cancel)
            {
                ((ComboBox)sender).DroppedDown = false;
                return;
            }

            writingView++;
            try
            {
                ShowInEditor(cell, cell.Text);
                listOpenedOn = ((ComboBox)sender).SelectedIndex;
            }
            finally
            {
                writingView--;
            }
        }

        /// <summary>The entry of the open list's editor when the list opened.</summary>
        internal int ListOpenedOn => listOpenedOn;

        private int listOpenedOn;

        private void EditorDropDownClosed(object sender, EventArgs e)
        {
            UltraGridCell cell = ModelCell(view.CurrentCell);
            if (cell != null && view.IsCurrentCellInEditMode)
            {
                if (((ComboBox)sender).SelectedIndex != listOpenedOn)
                {
                    // The entry picked in the list, with the mouse or the keys.
                    EditorListSelect(sender, e);
                }

                AfterCellListCloseUp?.Invoke(this, new CellEventArgs(cell));
            }
        }

        private void ViewCellEndEdit(object sender, DataGridViewCellEventArgs e)
        {
            if (editingValueList != null)
            {
                editingValueList.Editor = null;
                editingValueList = null;
            }

            UltraGridCell cell = ModelCell(view.Rows[e.RowIndex].Cells[e.ColumnIndex]);
            if (cell != null)
            {
                OnCellChanged(cell);
                AfterRowUpdate?.Invoke(this, new RowEventArgs(cell.Row));
            }

            AfterExitEditMode?.Invoke(this, EventArgs.Empty);
        }

        private void ViewCellValidating(object sender, DataGridViewCellValidatingEventArgs e)
        {
            if (writingView == 0 && view.IsCurrentCellInEditMode && RaiseBeforeExitEditMode(false))
            {
                e.Cancel = true;
            }
            else if (writingView == 0 && view.IsCurrentCellInEditMode && ModelCell(view.CurrentCell) is UltraGridCell cell
                && EditorText(cell) is string text && text.Length > 0 && !cell.TryRead(text, out _))
            {
                // A text that the column does not take is refused: the cell stays in edit mode unless the handler lets it go.
                e.Cancel = OnCellDataError(true).StayInEditMode;
            }
        }

        /// <summary>Between BeginInit and EndInit a data source is kept, and bound once the designer has laid out the bands:
        /// when the grid comes to be shown or its rows are asked for (at EndInit, if it is shown already).</summary>
        private bool initializing;

        private bool pendingBind;

        void ISupportInitialize.BeginInit()
        {
            initializing = true;
        }

        void ISupportInitialize.EndInit()
        {
            initializing = false;
            pendingBind = dataSource != null;
            if (pendingBind && Created)
            {
                Bind(true);
            }

            RefreshView();
        }

        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            if (pendingBind)
            {
                Bind(true);
            }
        }
        /// <summary>The row shown at a point of the grid, or Nothing.</summary>
        internal UltraGridRow RowAt(Point point)
        {
            DataGridView.HitTestInfo hit = view.HitTest(point.X, point.Y);
            return hit.RowIndex < 0 ? null : view.Rows[hit.RowIndex].Tag as UltraGridRow;
        }

        /// <summary>The cell shown at a point of the grid, or Nothing.</summary>
        internal UltraGridCell CellAt(Point point)
        {
            DataGridView.HitTestInfo hit = view.HitTest(point.X, point.Y);
            return hit.RowIndex < 0 || hit.ColumnIndex < 0 ? null : ModelCell(view.Rows[hit.RowIndex].Cells[hit.ColumnIndex]);
        }
        /// <summary>The keys that perform grid actions.</summary>
        public GridKeyActionMappings KeyActionMappings { get; } = new GridKeyActionMappings();

        /// <summary>Kept as set: this grid draws no parts of its own for the filters to change.</summary>
        public IUIElementCreationFilter CreationFilter { get; set; }

        public IUIElementDrawFilter DrawFilter { get; set; }
    }
}
