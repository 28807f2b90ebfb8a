// Stand-in for DevExpress.XtraTreeList.TreeList in virtual mode, shown through a plain WinForms
// DataGridView: DataSource is the hidden root item; the tree asks VirtualTreeGetChildNodes for the
// children of each item and VirtualTreeGetCellValue for each cell, and shows a row per visible node
// (indented, with a +/- sign for nodes with children, the state image from StateImageList as the node
// cell style handler sets it). RefreshDataSource reads the whole tree again, keeping expanded and
// focused items; Refresh reads the cells again. As the control asks for its nodes when it draws them,
// the tree reads the whole tree again when it is drawn and its data's children have changed since
// (a list that the program fills after handing it over). Focusing a row raises AfterFocusNode, collapsing a
// node AfterCollapse. ShowEditor (or a click on an editable cell) raises ShowingEditor and, unless
// cancelled, puts the column's in-place editor over the cell; Enter or leaving the editor hands its
// text to VirtualTreeSetCellValue, Escape drops it; HiddenEditor follows either way.
// Nodes keep the order their data gives: the tree list does not sort, so CompareNodeValues is
// never raised.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraTreeList.Columns;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList
{
    public class TreeList : Control, ISupportInitialize
    {
        /// <summary>
        /// Nodes at this level get no children, and ChildrenChanged stops here too; DevExpress
        /// TreeList puts no such limit on the depth of a virtual tree.
        /// </summary>
        private const int MaxDepth = 32;

        private readonly DataGridView grid;
        private readonly List<TreeListNode> rows = new List<TreeListNode>();
        private object dataSource;
        private TreeListNode focusedNode;
        private TreeListColumn focusedColumn;
        private Control editor;
        private TreeListNode editedNode;
        private TreeListColumn editedColumn;
        private int updating;
        private bool showingRows;
        private bool closingEditor;
        private bool refreshPending;

        public TreeList()
        {
            Columns = new TreeListColumnCollection();
            Nodes = new TreeListNodes();
            OptionsView = new TreeListOptionsView();
            Appearance = new TreeListAppearanceCollection();
            RepositoryItems = new RepositoryItemCollection();

            grid = new DataGridView
            {
                Dock = DockStyle.Fill,
                AllowUserToAddRows = false,
                AllowUserToDeleteRows = false,
                AllowUserToResizeRows = false,
                ReadOnly = true,
                MultiSelect = false,
                SelectionMode = DataGridViewSelectionMode.FullRowSelect,
                RowHeadersVisible = false,
                BackgroundColor = SystemColors.Window,
                BorderStyle = BorderStyle.None,
                AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            };
            grid.SelectionChanged += GridSelectionChanged;
            grid.CellMouseDown += (sender, e) => { if (e.RowIndex >= 0 && e.RowIndex < rows.Count) ChangeFocus(rows[e.RowIndex]); };
            grid.CellMouseClick += GridCellMouseClick;
            grid.CellDoubleClick += (sender, e) => { if (e.RowIndex >= 0) ToggleExpanded(rows[e.RowIndex]); };
            grid.KeyDown += GridKeyDown;
            grid.MouseDown += (sender, e) => OnMouseDown(e);
            grid.Scroll += (sender, e) => CloseEditor(true);
            grid.DataError += (sender, e) => e.ThrowException = false;
            grid.Paint += GridPaint;
            Controls.Add(grid);
        }

        public event VirtualTreeGetChildNodesEventHandler VirtualTreeGetChildNodes;
        public event VirtualTreeGetCellValueEventHandler VirtualTreeGetCellValue;
        public event VirtualTreeSetCellValueEventHandler VirtualTreeSetCellValue;
        public event NodeEventHandler AfterFocusNode;
        public event NodeEventHandler AfterCollapse;
        public event GetCustomNodeCellStyleEventHandler NodeCellStyle;
        public event CompareNodeValuesEventHandler CompareNodeValues;
        public event CancelEventHandler ShowingEditor;
        public event EventHandler ShownEditor;
        public event EventHandler HiddenEditor;

        public TreeListColumnCollection Columns { get; private set; }

        public TreeListNodes Nodes { get; private set; }

        public TreeListOptionsView OptionsView { get; private set; }

        public TreeListAppearanceCollection Appearance { get; private set; }

        public RepositoryItemCollection RepositoryItems { get; private set; }

        public ImageCollection StateImageList { get; set; }

        /// <summary>Whether rows show a state image column: only when the list holds images.</summary>
        private bool HasStateImages
        {
            get { return StateImageList != null && StateImageList.Images.Count > 0; }
        }

        public object DataSource
        {
            get { return dataSource; }
            set
            {
                dataSource = value;
                RefreshDataSource();
            }
        }

        public TreeListNode FocusedNode
        {
            get { return focusedNode; }
            set { SetFocusedNode(value); }
        }

        /// <summary>
        /// Falls back to the first column until a cell is clicked, and has no setter, so code
        /// cannot choose the column; in DevExpress, FocusedColumn can also be set.
        /// </summary>
        public TreeListColumn FocusedColumn
        {
            get { return focusedColumn ?? (Columns.Count > 0 ? Columns[0] : null); }
        }

        public void BeginInit()
        {
            BeginUpdate();
        }

        public void EndInit()
        {
            EndUpdate();
        }

        public void BeginUpdate()
        {
            updating++;
        }

        public void EndUpdate()
        {
            if (--updating <= 0)
            {
                updating = 0;
                ShowRows();
            }
        }

        /// <summary>
        /// Reads the whole tree from the data source again. Items that were expanded stay
        /// expanded, and the focused item stays focused if it is still there.
        /// </summary>
        public void RefreshDataSource()
        {
            CloseEditor(false);
            HashSet<object> expanded = new HashSet<object>();
            CollectExpanded(Nodes, expanded);
            object focusedData = focusedNode != null ? focusedNode.Data : null;

            Nodes.Clear();
            if (dataSource != null)
            {
                foreach (object child in GetChildren(dataSource))
                {
                    Nodes.Add(CreateNode(child, null, expanded));
                }
            }

            TreeListNode refocus = focusedData != null ? FindNode(Nodes, focusedData) : null;
            focusedNode = null;
            ShowRows();
            SetFocusedNode(refocus ?? Nodes.FirstNode);
        }

        /// <summary>
        /// Reads the cell values of every node again and redraws the rows.
        /// </summary>
        public override void Refresh()
        {
            ReadCells(Nodes);
            ShowRows();
            base.Refresh();
        }

        public void ExpandAll()
        {
            BeginUpdate();
            foreach (TreeListNode node in Nodes)
            {
                node.ExpandAll();
            }
            EndUpdate();
        }

        public void SetFocusedNode(TreeListNode node)
        {
            if (node != null)
            {
                for (TreeListNode parent = node.ParentNode; parent != null; parent = parent.ParentNode)
                {
                    parent.SetExpanded(true);
                }
                ShowRows();
            }
            FocusRow(node);
        }

        public void MoveNextVisible()
        {
            int index = rows.IndexOf(focusedNode);
            if (index >= 0 && index + 1 < rows.Count)
            {
                FocusRow(rows[index + 1]);
            }
        }

        public void MovePrevVisible()
        {
            int index = rows.IndexOf(focusedNode);
            if (index > 0)
            {
                FocusRow(rows[index - 1]);
            }
        }

        public TreeListHitInfo CalcHitInfo(Point point)
        {
            DataGridView.HitTestInfo hit = grid.HitTest(point.X, point.Y);
            if (hit.Type == DataGridViewHitTestType.Cell && hit.RowIndex >= 0 && hit.RowIndex < rows.Count)
            {
                return new TreeListHitInfo(HitInfoType.Cell, rows[hit.RowIndex]);
            }
            // Clicks on the expand sign or the state image count as Cell here, while DevExpress
            // reports such points as Button and StateImage.
            return new TreeListHitInfo(hit.Type == DataGridViewHitTestType.ColumnHeader ? HitInfoType.Column : HitInfoType.Empty, null);
        }

        /// <summary>
        /// Opens the in-place editor of the focused cell, unless the column cannot be edited or a
        /// ShowingEditor handler cancels.
        /// </summary>
        public void ShowEditor()
        {
            TreeListColumn column = FocusedColumn;
            if (focusedNode == null || column == null || !column.OptionsColumn.AllowEdit)
            {
                return;
            }
            CloseEditor(true);

            CancelEventArgs args = new CancelEventArgs();
            if (ShowingEditor != null)
            {
                ShowingEditor(this, args);
            }
            if (args.Cancel)
            {
                return;
            }

            int rowIndex = rows.IndexOf(focusedNode);
            if (rowIndex < 0)
            {
                return;
            }
            object value = focusedNode.GetValue(column);
            editedNode = focusedNode;
            editedColumn = column;
            RepositoryItem item = column.ColumnEdit ?? new RepositoryItemTextEdit();
            editor = item.CreateEditor();
            editor.Text = value == null ? string.Empty : value.ToString();
            editor.Bounds = grid.GetCellDisplayRectangle(GridColumnIndex(column), rowIndex, false);
            editor.KeyDown += EditorKeyDown;
            editor.Leave += EditorLeave;
            grid.Controls.Add(editor);
            editor.Focus();
            if (ShownEditor != null)
            {
                ShownEditor(this, EventArgs.Empty);
            }
        }

        internal int ColumnIndex(object columnId)
        {
            if (columnId is TreeListColumn)
            {
                return Columns.IndexOf((TreeListColumn)columnId);
            }
            if (columnId is int)
            {
                return (int)columnId;
            }
            TreeListColumn column = columnId != null ? Columns[columnId.ToString()] : null;
            return column != null ? Columns.IndexOf(column) : -1;
        }

        internal void SetCellValue(TreeListNode node, int columnIndex, object value)
        {
            if (columnIndex < 0 || columnIndex >= Columns.Count)
            {
                return;
            }
            if (VirtualTreeSetCellValue != null)
            {
                VirtualTreeSetCellValue(this, new VirtualTreeSetCellValueInfo(node.Data, Columns[columnIndex], node.GetValue(columnIndex), value));
            }
            node.Cells = ReadCells(node.Data);
            ShowRows();
        }

        /// <summary>
        /// Collapsing is the only change of expansion that raises an event here; DevExpress
        /// TreeList also raises BeforeExpand, AfterExpand and BeforeCollapse.
        /// </summary>
        internal void NodeExpandedChanged(TreeListNode node)
        {
            ShowRows();
            if (!node.Expanded && AfterCollapse != null)
            {
                AfterCollapse(this, new NodeEventArgs(node));
            }
        }

        private IList GetChildren(object item)
        {
            VirtualTreeGetChildNodesInfo info = new VirtualTreeGetChildNodesInfo(item);
            if (VirtualTreeGetChildNodes != null)
            {
                VirtualTreeGetChildNodes(this, info);
            }
            return info.Children ?? new object[0];
        }

        private object[] ReadCells(object item)
        {
            object[] cells = new object[Columns.Count];
            for (int i = 0; i < Columns.Count; i++)
            {
                VirtualTreeGetCellValueInfo info = new VirtualTreeGetCellValueInfo(item, Columns[i]);
                if (VirtualTreeGetCellValue != null)
                {
                    VirtualTreeGetCellValue(this, info);
                }
                cells[i] = info.CellData;
            }
            return cells;
        }

        private void ReadCells(TreeListNodes nodes)
        {
            foreach (TreeListNode node in nodes)
            {
                node.Cells = ReadCells(node.Data);
                ReadCells(node.Nodes);
            }
        }

        private TreeListNode CreateNode(object item, TreeListNode parent, HashSet<object> expanded)
        {
            TreeListNode node = new TreeListNode(this, item, parent);
            node.Cells = ReadCells(item);
            node.SetExpanded(expanded.Contains(item));
            if (node.Level < MaxDepth)
            {
                foreach (object child in GetChildren(item))
                {
                    node.Nodes.Add(CreateNode(child, node, expanded));
                }
            }
            return node;
        }

        private void GridPaint(object sender, PaintEventArgs e)
        {
            if (!refreshPending && dataSource != null && ChildrenChanged(Nodes, dataSource))
            {
                refreshPending = true;
                BeginInvoke(new MethodInvoker(() => { refreshPending = false; RefreshDataSource(); }));
            }
        }

        /// <summary>Whether the data's children now differ from the nodes read of them.</summary>
        private bool ChildrenChanged(TreeListNodes nodes, object item)
        {
            IList children = GetChildren(item);
            if (children.Count != nodes.Count)
            {
                return true;
            }
            for (int i = 0; i < nodes.Count; i++)
            {
                if (!Equals(children[i], nodes[i].Data) || (nodes[i].Level < MaxDepth && ChildrenChanged(nodes[i].Nodes, nodes[i].Data)))
                {
                    return true;
                }
            }
            return false;
        }

        private static void CollectExpanded(TreeListNodes nodes, HashSet<object> expanded)
        {
            foreach (TreeListNode node in nodes)
            {
                if (node.Expanded)
                {
                    expanded.Add(node.Data);
                }
                CollectExpanded(node.Nodes, expanded);
            }
        }

        private static TreeListNode FindNode(TreeListNodes nodes, object item)
        {
            foreach (TreeListNode node in nodes)
            {
                if (ReferenceEquals(node.Data, item))
                {
                    return node;
                }
                TreeListNode found = FindNode(node.Nodes, item);
                if (found != null)
                {
                    return found;
                }
            }
            return null;
        }

        private int GridColumnIndex(TreeListColumn column)
        {
            return Columns.IndexOf(column) + (HasStateImages ? 1 : 0);
        }

        /// <summary>
        /// Shows a row per visible node, in tree order.
        /// </summary>
        private void ShowRows()
        {
            if (updating > 0 || showingRows)
            {
                return;
            }
            showingRows = true;
            try
            {
                EnsureGridColumns();
                rows.Clear();
                AddVisible(Nodes, rows);
                grid.Rows.Clear();
                foreach (TreeListNode node in rows)
                {
                    if (NodeCellStyle != null)
                    {
                        // Raised once per row, always with the first column, and the Appearance a
                        // handler sets is never read; DevExpress raises it for each cell and draws
                        // that cell with the Appearance the handler set.
                        NodeCellStyle(this, new GetCustomNodeCellStyleEventArgs(node, Columns.Count > 0 ? Columns[0] : null));
                    }
                    List<object> values = new List<object>();
                    if (HasStateImages)
                    {
                        values.Add(StateImageList.Images[node.StateImageIndex]);
                    }
                    for (int i = 0; i < Columns.Count; i++)
                    {
                        object cell = node.Cells != null && i < node.Cells.Length ? node.Cells[i] : null;
                        string text = cell == null ? string.Empty : cell.ToString();
                        values.Add(i == 0 ? Prefix(node) + text : text);
                    }
                    grid.Rows.Add(values.ToArray());
                }
                int index = rows.IndexOf(focusedNode);
                grid.ClearSelection();
                if (index >= 0)
                {
                    grid.Rows[index].Selected = true;
                    grid.CurrentCell = grid.Rows[index].Cells[HasStateImages && grid.ColumnCount > 1 ? 1 : 0];
                }
            }
            finally
            {
                showingRows = false;
            }
        }

        private string Prefix(TreeListNode node)
        {
            int depth = OptionsView.ShowRoot ? node.Level + 1 : node.Level;
            string sign = node.HasChildren && OptionsView.ShowButtons ? (node.Expanded ? "\u2212 " : "+ ") : "   ";
            return depth == 0 ? string.Empty : new string(' ', 3 * (depth - 1)) + sign;
        }

        private void AddVisible(TreeListNodes nodes, List<TreeListNode> visible)
        {
            foreach (TreeListNode node in nodes)
            {
                visible.Add(node);
                if (node.Expanded)
                {
                    AddVisible(node.Nodes, visible);
                }
            }
        }

        private void EnsureGridColumns()
        {
            int wanted = Columns.Count + (HasStateImages ? 1 : 0);
            // Grid columns are rebuilt only when their count changes, so a Caption, Visible or
            // Width set later on an existing column does not reach the grid; in DevExpress such
            // changes show at once.
            if (grid.ColumnCount == wanted)
            {
                return;
            }
            grid.Columns.Clear();
            if (HasStateImages)
            {
                DataGridViewImageColumn imageColumn = new DataGridViewImageColumn
                {
                    Width = 24,
                    AutoSizeMode = DataGridViewAutoSizeColumnMode.None,
                    HeaderText = string.Empty
                };
                imageColumn.DefaultCellStyle.NullValue = null;
                grid.Columns.Add(imageColumn);
            }
            // Grid columns follow the order of Columns, not VisibleIndex, and Width only weighs
            // how the fill width is shared; DevExpress orders columns by VisibleIndex and takes
            // Width in pixels.
            foreach (TreeListColumn column in Columns)
            {
                DataGridViewTextBoxColumn textColumn = new DataGridViewTextBoxColumn
                {
                    HeaderText = column.Caption ?? column.FieldName,
                    Name = column.Name,
                    FillWeight = column.Width,
                    SortMode = DataGridViewColumnSortMode.NotSortable,
                    Visible = column.Visible
                };
                grid.Columns.Add(textColumn);
            }
        }

        private void FocusRow(TreeListNode node)
        {
            int index = rows.IndexOf(node);
            if (index >= 0 && grid.Rows.Count > index)
            {
                showingRows = true;
                try
                {
                    grid.ClearSelection();
                    grid.Rows[index].Selected = true;
                    grid.CurrentCell = grid.Rows[index].Cells[HasStateImages && grid.ColumnCount > 1 ? 1 : 0];
                }
                finally
                {
                    showingRows = false;
                }
            }
            ChangeFocus(node);
        }

        private void ChangeFocus(TreeListNode node)
        {
            if (ReferenceEquals(node, focusedNode))
            {
                return;
            }
            CloseEditor(true);
            if (focusedNode != null)
            {
                focusedNode.Selected = false;
            }
            focusedNode = node;
            if (node != null)
            {
                node.Selected = true;
                if (AfterFocusNode != null)
                {
                    AfterFocusNode(this, new NodeEventArgs(node));
                }
            }
        }

        /// <summary>
        /// The grid moves its selection by itself too (for example to the first row when the
        /// form's binding context is created); the focused node keeps its row selected. The user
        /// moves the focus with the mouse (CellMouseDown) and the keys (GridKeyDown).
        /// </summary>
        private void GridSelectionChanged(object sender, EventArgs e)
        {
            if (showingRows || !IsHandleCreated)
            {
                return;
            }
            BeginInvoke(new MethodInvoker(() =>
            {
                int index = rows.IndexOf(focusedNode);
                if (index >= 0 && index < grid.Rows.Count && (grid.CurrentCell == null || grid.CurrentCell.RowIndex != index))
                {
                    FocusRow(focusedNode);
                }
            }));
        }

        /// <summary>
        /// Raises the tree list's KeyDown; unless a handler took the key, the arrow, page and
        /// home/end keys move the focus through the visible nodes.
        /// </summary>
        private void GridKeyDown(object sender, KeyEventArgs e)
        {
            OnKeyDown(e);
            if (e.Handled || rows.Count == 0)
            {
                return;
            }
            int index = Math.Max(0, rows.IndexOf(focusedNode));
            int page = Math.Max(1, grid.DisplayedRowCount(false) - 1);
            switch (e.KeyCode)
            {
                case Keys.Up: index--; break;
                case Keys.Down: index++; break;
                case Keys.PageUp: index -= page; break;
                case Keys.PageDown: index += page; break;
                case Keys.Home: index = 0; break;
                case Keys.End: index = rows.Count - 1; break;
                case Keys.F2: ShowEditor(); e.Handled = true; return;
                default: return;
            }
            FocusRow(rows[Math.Max(0, Math.Min(rows.Count - 1, index))]);
            e.Handled = true;
        }

        private void GridCellMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.RowIndex < 0 || e.RowIndex >= rows.Count || e.Button != MouseButtons.Left)
            {
                return;
            }
            TreeListNode node = rows[e.RowIndex];
            int columnIndex = e.ColumnIndex - (HasStateImages ? 1 : 0);
            if (columnIndex == 0 && node.HasChildren && OptionsView.ShowButtons && e.X < TextRenderer.MeasureText(Prefix(node), grid.Font).Width)
            {
                ToggleExpanded(node);
                return;
            }
            if (columnIndex >= 0 && columnIndex < Columns.Count)
            {
                bool wasFocused = ReferenceEquals(node, focusedNode) && focusedColumn == Columns[columnIndex];
                focusedColumn = Columns[columnIndex];
                ChangeFocus(node);
                if (wasFocused || Columns[columnIndex].ColumnEdit != null)
                {
                    ShowEditor();
                }
            }
        }

        private void ToggleExpanded(TreeListNode node)
        {
            if (node.HasChildren)
            {
                node.Expanded = !node.Expanded;
            }
        }

        private void EditorKeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Enter)
            {
                CloseEditor(true);
                e.Handled = true;
            }
            else if (e.KeyCode == Keys.Escape)
            {
                CloseEditor(false);
                e.Handled = true;
            }
        }

        private void EditorLeave(object sender, EventArgs e)
        {
            CloseEditor(true);
        }

        private void CloseEditor(bool commit)
        {
            if (editor == null || closingEditor)
            {
                return;
            }
            closingEditor = true;
            try
            {
                Control closed = editor;
                editor = null;
                if (commit)
                {
                    SetCellValue(editedNode, Columns.IndexOf(editedColumn), closed.Text);
                }
                grid.Controls.Remove(closed);
                closed.Dispose();
                grid.Focus();
                if (HiddenEditor != null)
                {
                    HiddenEditor(this, EventArgs.Empty);
                }
            }
            finally
            {
                closingEditor = false;
            }
        }
    }
}
