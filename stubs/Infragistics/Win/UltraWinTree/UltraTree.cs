// Stand-in for Infragistics.Win.UltraWinTree.UltraTree, in its grid view: the nodes are the rows of a plain
// WinForms DataGridView and the columns of the column set (Override.ColumnSet) its columns; a Boolean column
// shows check boxes, a column with a combo editor drops down that editor's value list, the others show text.
// A cell's value is the node's own (UltraTreeNodeCell.Value); a user's edit in an editable cell sets it and
// raises CellValueChanged, a value set in code only shows. Activating a cell (in code, or by the user moving
// to it) raises AfterCellActivate; a click on a column header raises BeforeSortChange, and the nodes are
// never sorted. A tree without columns (the standard view) shows the text of each node whose ancestors are
// expanded, indented by its depth; selecting a node raises AfterSelect.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTree
{
    public class UltraTree : Control, ISupportInitialize
    {
        private readonly DataGridView grid = new DataGridView
        {
            Dock = DockStyle.Fill,
            AllowUserToAddRows = false,
            AllowUserToDeleteRows = false,
            AllowUserToResizeRows = false,
            RowHeadersVisible = false,
            MultiSelect = false,
            SelectionMode = DataGridViewSelectionMode.CellSelect
        };

        private Override treeOverride = new Override();
        private UltraTreeColumnSet shownColumnSet;
        private UltraTreeNodeCell activeCell;
        private bool showing;
        private int updating;
        private readonly List<UltraTreeNode> shownNodes = new List<UltraTreeNode>();

        public UltraTree()
        {
            treeOverride.Tree = this;
            Nodes = new TreeNodesCollection(this);
            SelectedNodes = new SelectedNodesCollection();
            Controls.Add(grid);
            grid.CurrentCellDirtyStateChanged += (sender, e) =>
            {
                if (grid.IsCurrentCellDirty && grid.CurrentCell is DataGridViewCheckBoxCell) grid.CommitEdit(DataGridViewDataErrorContexts.Commit);
            };
            grid.CellValueChanged += Grid_CellValueChanged;
            grid.CurrentCellChanged += Grid_CurrentCellChanged;
            grid.ColumnHeaderMouseClick += Grid_ColumnHeaderMouseClick;
            grid.KeyDown += (sender, e) => OnKeyDown(e);
            grid.CellDoubleClick += (sender, e) =>
            {
                if (ColumnSet == null && e.RowIndex >= 0 && e.RowIndex < shownNodes.Count) shownNodes[e.RowIndex].Expanded = !shownNodes[e.RowIndex].Expanded;
            };
        }

        public event CellValueChangedEventHandler CellValueChanged;

        public event EventHandler AfterCellActivate;

        public event BeforeSortChangeEventHandler BeforeSortChange;

        /// <summary>Raised by the real control as the mouse enters a drawn part; this stand-in draws no such parts.</summary>
        public event UIElementEventHandler MouseEnterElement;

        public event UIElementEventHandler MouseLeaveElement;

        public event AfterNodeSelectEventHandler AfterSelect;

        /// <summary>
        /// DrawsFocusRect and HideSelection only keep their values in this stub, while the real
        /// tree uses them to draw its focus rectangle and to show or hide the selection when it
        /// lacks focus.
        /// </summary>
        public DefaultableBoolean DrawsFocusRect { get; set; }

        /// <summary>The separator of the node texts in a node's FullPath.</summary>
        /// <summary>Kept as set.</summary>
        public bool FullRowSelect { get; set; }

        public string PathSeparator { get; set; } = "\\";

        public ScrollBounds ScrollBounds { get; set; }

        public TreeNodesCollection Nodes { get; }

        public SelectedNodesCollection SelectedNodes { get; }

        public UltraTreeColumnSettings ColumnSettings { get; } = new UltraTreeColumnSettings();

        public Override Override
        {
            get { return treeOverride; }
            set { treeOverride = value ?? new Override(); treeOverride.Tree = this; Show(); }
        }

        public Appearance Appearance { get; set; } = new Appearance();

        public bool HideSelection { get; set; }

        public System.Drawing.Color ImageTransparentColor { get; set; }

        /// <summary>
        /// Indent, NodeConnectorColor, NodeConnectorStyle and ViewStyle only keep their values in
        /// this stub and change nothing shown, while the real tree draws its indentation, connector
        /// lines and layout from them.
        /// </summary>
        public int Indent { get; set; }

        public System.Drawing.Color NodeConnectorColor { get; set; }

        public NodeConnectorStyle NodeConnectorStyle { get; set; }

        public ViewStyle ViewStyle { get; set; }

        public UltraTreeNodeCell ActiveCell
        {
            get { return activeCell; }
        }

        /// <summary>
        /// ActiveNode here is the active cell's node, else the first selected node, and it cannot
        /// be set; the real tree keeps an active node of its own that code can set.
        /// </summary>
        public UltraTreeNode ActiveNode
        {
            get { return activeCell != null ? activeCell.Node : (SelectedNodes.Count > 0 ? SelectedNodes[0] : null); }
        }

        public void BeginUpdate()
        {
            updating++;
        }

        public void EndUpdate()
        {
            if (updating > 0) updating--;
            if (updating == 0) Show();
        }

        /// <summary>Takes the selected nodes out of the tree.</summary>
        public void CutSelectedNodes()
        {
            foreach (UltraTreeNode node in SelectedNodes.ToArray())
            {
                if (activeCell != null && activeCell.Node == node) activeCell = null;
                Nodes.Remove(node);
            }
            SelectedNodes.Clear();
        }

        /// <summary>The column set that the nodes show: the override's, else the column settings' root set.</summary>
        internal UltraTreeColumnSet ColumnSet
        {
            get { return treeOverride.ColumnSet ?? ColumnSettings.RootColumnSet; }
        }

        internal void Activate(UltraTreeNodeCell cell)
        {
            activeCell = cell;
            ShowCurrentCell();
            AfterCellActivate?.Invoke(this, EventArgs.Empty);
        }

        internal void Select(UltraTreeNode node, bool selected)
        {
            if (selected && !SelectedNodes.Contains(node))
            {
                SelectedNodes.Clear();
                SelectedNodes.Add(node);
                if (ColumnSet == null) ShowStandardSelection();
                AfterSelect?.Invoke(this, new SelectEventArgs(SelectedNodes));
            }
            else if (!selected)
            {
                SelectedNodes.Remove(node);
            }
        }

        /// <summary>Builds the grid's columns and rows from the column set and the nodes.</summary>
        internal void Show()
        {
            if (updating > 0) return;
            if (ColumnSet == null)
            {
                ShowStandard();
                return;
            }
            showing = true;
            try
            {
                UltraTreeColumnSet columnSet = ColumnSet;
                if (!ReferenceEquals(columnSet, shownColumnSet) || (columnSet != null && grid.Columns.Count != columnSet.Columns.Count))
                {
                    grid.Rows.Clear();
                    grid.Columns.Clear();
                    grid.ColumnHeadersVisible = true;
                    shownColumnSet = columnSet;
                    if (columnSet != null)
                    {
                        foreach (UltraTreeNodeColumn column in columnSet.Columns)
                        {
                            column.Tree = this;
                            grid.Columns.Add(GridColumn(column));
                        }
                    }
                }
                if (grid.Columns.Count == 0) return;
                while (grid.Rows.Count > Nodes.Count) grid.Rows.RemoveAt(grid.Rows.Count - 1);
                while (grid.Rows.Count < Nodes.Count) grid.Rows.Add();
                for (int row = 0; row < Nodes.Count; row++)
                {
                    for (int col = 0; col < grid.Columns.Count; col++) ShowCell(Nodes[row].Cells[col]);
                }
                ShowCurrentCell();
            }
            finally
            {
                showing = false;
            }
        }

        /// <summary>Shows the nodes whose ancestors are expanded, one row each, indented by depth.</summary>
        private void ShowStandard()
        {
            showing = true;
            try
            {
                shownNodes.Clear();
                AddShown(Nodes, 0);
                if (grid.Columns.Count != 1 || shownColumnSet != null)
                {
                    grid.Rows.Clear();
                    grid.Columns.Clear();
                    shownColumnSet = null;
                    grid.Columns.Add(new DataGridViewTextBoxColumn { ReadOnly = true, AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill, SortMode = DataGridViewColumnSortMode.NotSortable });
                    grid.ColumnHeadersVisible = false;
                }
                grid.Rows.Clear();
                foreach (UltraTreeNode node in shownNodes)
                {
                    int depth = 0;
                    for (UltraTreeNode parent = node.Parent; parent != null; parent = parent.Parent) depth++;
                    grid.Rows.Add(new string(' ', 4 * depth) + (node.Nodes.Count > 0 ? (node.Expanded ? "- " : "+ ") : "  ") + node.Text);
                }
                ShowStandardSelection();
            }
            finally
            {
                showing = false;
            }
        }

        private void AddShown(TreeNodesCollection nodes, int depth)
        {
            foreach (UltraTreeNode node in nodes)
            {
                shownNodes.Add(node);
                if (node.Expanded) AddShown(node.Nodes, depth + 1);
            }
        }

        private void ShowStandardSelection()
        {
            int row = SelectedNodes.Count > 0 ? shownNodes.IndexOf(SelectedNodes[0]) : -1;
            if (row < 0 || row >= grid.Rows.Count) return;
            bool wasShowing = showing;
            showing = true;
            try
            {
                grid.CurrentCell = grid.Rows[row].Cells[0];
            }
            finally
            {
                showing = wasShowing;
            }
        }

        private static DataGridViewColumn GridColumn(UltraTreeNodeColumn column)
        {
            DataGridViewColumn gridColumn;
            var combo = column.EditorComponent as UltraWinEditors.UltraComboEditor;
            if (column.DataType == typeof(bool))
            {
                gridColumn = new DataGridViewCheckBoxColumn();
            }
            else if (combo != null)
            {
                var comboColumn = new DataGridViewComboBoxColumn { DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox };
                foreach (ValueListItem item in combo.ValueList.ValueListItems) comboColumn.Items.Add(item.DisplayText);
                gridColumn = comboColumn;
            }
            else
            {
                gridColumn = new DataGridViewTextBoxColumn();
            }
            gridColumn.HeaderText = column.Text;
            gridColumn.SortMode = DataGridViewColumnSortMode.Programmatic;
            gridColumn.ReadOnly = column.AllowCellEdit != AllowCellEdit.Full;
            if (column.LayoutInfo.PreferredCellSize.Width > 0) gridColumn.Width = column.LayoutInfo.PreferredCellSize.Width;
            return gridColumn;
        }

        /// <summary>Shows a node's cell in the grid, as its column shows values.</summary>
        internal void ShowCell(UltraTreeNodeCell cell)
        {
            if (updating > 0 || cell.Node.Index < 0 || cell.Node.Index >= grid.Rows.Count || cell.Column.Index >= grid.Columns.Count) return;
            bool wasShowing = showing;
            showing = true;
            try
            {
                DataGridViewCell gridCell = grid.Rows[cell.Node.Index].Cells[cell.Column.Index];
                var combo = cell.Column.EditorComponent as UltraWinEditors.UltraComboEditor;
                if (combo != null)
                {
                    ValueListItem item = combo.ValueList.FindByDataValue(cell.Value);
                    gridCell.Value = item == null ? null : item.DisplayText;
                }
                else if (cell.Column.DataType == typeof(bool))
                {
                    gridCell.Value = cell.Value is bool && (bool)cell.Value;
                }
                else
                {
                    gridCell.Value = cell.Value == null ? string.Empty : cell.Value.ToString();
                }
                gridCell.ReadOnly = cell.AllowEdit != AllowCellEdit.Full && !(cell.AllowEdit == AllowCellEdit.Default && cell.Column.AllowCellEdit == AllowCellEdit.Full);
            }
            finally
            {
                showing = wasShowing;
            }
        }

        private void ShowCurrentCell()
        {
            if (activeCell == null || activeCell.Node.Index < 0 || activeCell.Node.Index >= grid.Rows.Count || activeCell.Column.Index >= grid.Columns.Count) return;
            bool wasShowing = showing;
            showing = true;
            try
            {
                DataGridViewCell gridCell = grid.Rows[activeCell.Node.Index].Cells[activeCell.Column.Index];
                if (gridCell.Visible) grid.CurrentCell = gridCell;
            }
            finally
            {
                showing = wasShowing;
            }
        }

        private void Grid_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            if (showing || e.RowIndex < 0 || e.RowIndex >= Nodes.Count) return;
            UltraTreeNodeCell cell = Nodes[e.RowIndex].Cells[e.ColumnIndex];
            object shown = grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value;
            var combo = cell.Column.EditorComponent as UltraWinEditors.UltraComboEditor;
            if (combo != null)
            {
                foreach (ValueListItem item in combo.ValueList.ValueListItems)
                {
                    if (item.DisplayText == (string)shown) shown = item.DataValue;
                }
            }
            cell.SetValue(shown);
            CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(cell, shown));
        }

        private void Grid_CurrentCellChanged(object sender, EventArgs e)
        {
            DataGridViewCell current = grid.CurrentCell;
            if (!showing && current != null && ColumnSet == null && current.RowIndex < shownNodes.Count)
            {
                Select(shownNodes[current.RowIndex], true);
                return;
            }
            if (showing || current == null || current.RowIndex >= Nodes.Count) return;
            UltraTreeNodeCell cell = Nodes[current.RowIndex].Cells[current.ColumnIndex];
            Select(cell.Node, true);
            Activate(cell);
        }

        private void Grid_ColumnHeaderMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (ColumnSet == null) return;
            BeforeSortChange?.Invoke(this, new BeforeSortChangeEventArgs(new[] { ColumnSet.Columns[e.ColumnIndex] }));
        }

        /// <summary>The width that shows a column's header and values whole.</summary>
        internal void AutoResize(UltraTreeNodeColumn column)
        {
            if (updating == 0 && column.Index < grid.Columns.Count) grid.AutoResizeColumn(column.Index, DataGridViewAutoSizeColumnMode.AllCells);
        }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }
    }
}
