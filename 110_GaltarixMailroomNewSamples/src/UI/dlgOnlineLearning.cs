/*
 * A modal dialog that edits an OnlineLearningInfo against a CscProject. GetOnlineLearningInfos
 * loads the OL flags, the comment and the project's problem comments into the controls, shows the
 * dialog, and on OK writes the flags back with one comment. That comment comes from the selected
 * grid row, or else from the text box. Typing a comment clears the grid selection, and selecting a
 * row clears the typed text, so the two sources exclude each other; m_bActionInProgress stops
 * those two handlers from setting each other off. EnableOK re-evaluates the OK button after every
 * change, Alt+1 to Alt+9 pick the first nine rows, and F1 or the Help button raise HelpCalled.
 */
namespace Galtarix.Mailroom.NewSamples.UI
{
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Data;
using Galtarix.Cascade.Project;

    internal partial class dlgOnlineLearning : System.Windows.Forms.Form
    {
        public dlgOnlineLearning()
        {
            // Form-level handlers are attached here, while the control handlers are wired in
            // InitializeComponent; KeyPreview is set there too, so KeyDown sees keys before the
            // focused control does.
            this.Shown += dlgOnlineLearning_Shown;
            this.KeyDown += this.dlgOnlineLearning_KeyDown;
            InitializeComponent();
        }

        #region constants

        /// <summary>
        /// These indices must match the order in which FillProblemCommentsGrid adds its columns,
        /// because every cell and column lookup in this class is positional.
        /// </summary>
        private enum PROBLEM_GRID_COLUMNS : int
        {
            COMMENT_ID = 0,
            COMMENT_TEXT = 1
        }

        #endregion
        #region Fields

        /// <summary>
        /// Set by GetOnlineLearningInfos and needed before FillProblemCommentsGrid runs, since the
        /// grid rows are built from this project's OLProblemComments.
        /// </summary>
        private CscProject m_oProject;
        /// <summary>
        /// Re-entrancy guard shared by the text box and grid handlers, raised while one of them
        /// changes the other control.
        /// </summary>
        private bool m_bActionInProgress = false;

        public delegate void HelpCalledEventHandler();
        private HelpCalledEventHandler HelpCalledEvent;
        /// <summary>
        /// Both accessors use a compare-exchange loop. Each reads the current delegate, builds the
        /// combined or reduced delegate, and stores it only if the field still holds what was read;
        /// otherwise they retry with the newer value, so concurrent subscriptions are not lost.
        /// </summary>
        public event HelpCalledEventHandler HelpCalled
        {
            add
            {
                HelpCalledEventHandler p_eventHandler;
                HelpCalledEventHandler p_tmpEventHandler;
                p_eventHandler = HelpCalledEvent;
                do
                {
                    p_tmpEventHandler = p_eventHandler;
                    HelpCalledEventHandler p_combinedEventHandler = (HelpCalledEventHandler)System.Delegate.Combine(p_tmpEventHandler, value);
                    p_eventHandler = System.Threading.Interlocked.CompareExchange(ref HelpCalledEvent, p_combinedEventHandler, p_tmpEventHandler);
                } while ((p_eventHandler != p_tmpEventHandler));
            }
            remove
            {
                HelpCalledEventHandler p_eventHandler;
                HelpCalledEventHandler p_tmpEventHandler;
                p_eventHandler = HelpCalledEvent;
                do
                {
                    p_tmpEventHandler = p_eventHandler;
                    HelpCalledEventHandler p_combinedEventHandler = (HelpCalledEventHandler)System.Delegate.Remove(p_tmpEventHandler, value);
                    p_eventHandler = System.Threading.Interlocked.CompareExchange(ref HelpCalledEvent, p_combinedEventHandler, p_tmpEventHandler);
                } while ((p_eventHandler != p_tmpEventHandler));
            }
        }

        #endregion

        /// <summary>
        /// Returns true only when the dialog closes with OK. oOnlineLearningInfo is changed only in
        /// that case. Its OLComment must not be null, because its Length is read.
        /// </summary>
        public bool GetOnlineLearningInfos(OnlineLearningInfo oOnlineLearningInfo, CscProject oProject)
        {
            this.m_oProject = oProject;
            // The grid is filled before the controls are set, because the change events raised by
            // the following assignments reach EnableOK, which reads the grid selection.
            this.FillProblemCommentsGrid();
            this.chkOLClassification.Checked = oOnlineLearningInfo.OLClassification;
            this.chkOLExtraction.Checked = oOnlineLearningInfo.OLExtraction;
            this.txtOLComment.Text = oOnlineLearningInfo.OLComment;
            this.txtOLComment.Enabled = this.m_oProject.OLCustomReasonEnabled;
            // An assignment that leaves a control's value unchanged need not raise its change
            // event, so an all-empty start may never reach EnableOK; this line disables OK for
            // that case directly.
            if ((oOnlineLearningInfo.OLClassification == false) && (oOnlineLearningInfo.OLComment.Length == 0) && (oOnlineLearningInfo.OLExtraction == false))
                this.btnOK.Enabled = false;
            if ((ShowDialog() == DialogResult.OK))
            {
                oOnlineLearningInfo.OLClassification = (this.chkOLClassification.Checked == true);
                oOnlineLearningInfo.OLExtraction = (this.chkOLExtraction.Checked == true);
                // A selected grid row takes precedence over the text box. The two are normally
                // exclusive, and the text box is the fallback when no row is selected.
                if ((this.gridOLProblemComments.Selected.Rows.Count > 0))
                    oOnlineLearningInfo.OLComment = this.gridOLProblemComments.Selected.Rows[0].Cells[(int)PROBLEM_GRID_COLUMNS.COMMENT_TEXT].Text;
                else
                    oOnlineLearningInfo.OLComment = this.txtOLComment.Text;
                return true;
            }
            return false;
        }

        private void chkOLClassification_CheckedChanged(object sender, System.EventArgs e)
        {
            this.EnableOK();
        }

        private void chkOLExtraction_CheckedChanged(object sender, System.EventArgs e)
        {
            this.EnableOK();
        }

        // check if text is entered 
        private void txtOLComment_TextChanged(object sender, System.EventArgs e)
        {
            if ((this.m_bActionInProgress == false))
            {
                if ((this.txtOLComment.Text.Trim().Length > 0))
                {
                    this.m_bActionInProgress = true;
                    this.ClearGridSelection();
                    this.m_bActionInProgress = false;
                }
                this.EnableOK();
            }
        }

        private void btnHelp_Click(object sender, System.EventArgs e)
        {
            this.InternalShowHelp();
        }

        private void dlgOnlineLearning_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
        {
            // F1 shows help and stops. Any other key's KeyData is reinterpreted as a Shortcut
            // value; for example Alt+3 becomes Shortcut.Alt3, which selects row index 2.
            if ((e.KeyCode == Keys.F1))
            {
                this.InternalShowHelp();
                return;
            }
            this.SelectGridRowByShortcut((Shortcut)e.KeyData);
        }

        private void dlgOnlineLearning_Shown(object sender, System.EventArgs e)
        {
            // When no row is selected at display time, the active row is cleared, so no row is
            // active in the grid.
            if ((this.gridOLProblemComments.Selected.Rows.Count <= 0))
            {
                this.gridOLProblemComments.ActiveRow = null;
            }
        }

        private void gridOLProblemComments_AfterSelectChange(object sender, Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs e)
        {
            // Selecting a row empties the text box. The guard keeps txtOLComment_TextChanged from
            // running its own logic during that change, so EnableOK is called here instead.
            if ((this.m_bActionInProgress == false))
            {
                this.m_bActionInProgress = true;
                this.txtOLComment.Text = string.Empty;
                this.m_bActionInProgress = false;
                this.EnableOK();
            }
        }

        private void gridOLProblemComments_InitializeLayout(object sender, Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs e)
        {
            this.InitProblemCommentsGrid(e);
        }

        private void gridOLProblemComments_InitializeRow(object sender, Infragistics.Win.UltraWinGrid.InitializeRowEventArgs e)
        {
            this.InitProblemCommentsGridRow(e);
        }

        // enable OK button if one checkbox is checked and one comment is selected
        private void EnableOK()
        {
            // OK needs at least one of the two checkboxes and a comment source, which is either
            // non-blank text or a selected row. For example, Extraction checked with text "  " and
            // no selected row leaves OK disabled.
            if (this.chkOLClassification.Checked == true | this.chkOLExtraction.Checked == true)
            {
                if (this.txtOLComment.Text.Trim().Length > 0 | this.gridOLProblemComments.Selected.Rows.Count > 0)
                {
                    this.btnOK.Enabled = true;
                    return;
                }
            }
            this.btnOK.Enabled = false;
        }

        // sends the helpsignal to the eventhandler
        private void InternalShowHelp()
        {
            if (this.HelpCalledEvent != null)
                this.HelpCalledEvent();
        }

        /// <summary>
        /// Only one row can be selected, and clicking any cell selects its whole row instead of
        /// editing it. Column headers are hidden, and the id column is shown in gray.
        /// </summary>
        private void InitProblemCommentsGrid(Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs e)
        {
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False;
            e.Layout.Override.AllowGroupBy = Infragistics.Win.DefaultableBoolean.False;
            e.Layout.Override.AllowGroupMoving = Infragistics.Win.UltraWinGrid.AllowGroupMoving.NotAllowed;
            e.Layout.Override.AllowGroupSwapping = Infragistics.Win.UltraWinGrid.AllowGroupSwapping.NotAllowed;
            e.Layout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed;
            e.Layout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed;
            e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.Single;
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single;
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn;
            e.Layout.Bands[0].ColHeadersVisible = false;
            e.Layout.Bands[0].Columns[(int)PROBLEM_GRID_COLUMNS.COMMENT_ID].DefaultCellValue = string.Empty;
            e.Layout.Bands[0].Columns[(int)PROBLEM_GRID_COLUMNS.COMMENT_ID].CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly;
            e.Layout.Bands[0].Columns[(int)PROBLEM_GRID_COLUMNS.COMMENT_ID].CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect;
            e.Layout.Bands[0].Columns[(int)PROBLEM_GRID_COLUMNS.COMMENT_ID].CellAppearance.ForeColor = Color.Gray;
            e.Layout.Bands[0].Columns[(int)PROBLEM_GRID_COLUMNS.COMMENT_TEXT].DefaultCellValue = string.Empty;
            e.Layout.Bands[0].Columns[(int)PROBLEM_GRID_COLUMNS.COMMENT_TEXT].CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly;
            e.Layout.Bands[0].Columns[(int)PROBLEM_GRID_COLUMNS.COMMENT_TEXT].CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect;
        }

        // underline the top 9 rows
        private void InitProblemCommentsGridRow(Infragistics.Win.UltraWinGrid.InitializeRowEventArgs e)
        {
            // Index 0 to 8 covers the first nine rows, the ones reachable through Alt+1 to Alt+9,
            // so their ids are underlined as shortcut hints.
            if ((e.Row.Index <= 8))
            {
                e.Row.Cells[(int)PROBLEM_GRID_COLUMNS.COMMENT_ID].Appearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.True;
            }
        }

        private void FillProblemCommentsGrid()
        {
            // Builds a two-column string table in PROBLEM_GRID_COLUMNS order. Ids are 1-based
            // display numbers, so the item at index 0 gets "1". An empty OLProblemComments gives
            // an empty grid, and the id column is then auto-sized to the visible rows.
            DataTable oTable = new DataTable("TableProblemComments");
            DataColumn oColumn = new DataColumn("CommentId", typeof(string));
        
            
            oTable.Columns.Add(oColumn);
            oColumn = new DataColumn("CommentText", typeof(string));
            oTable.Columns.Add(oColumn);
            
            
            for (int i = 0; (i <= (this.m_oProject.OLProblemComments.Count - 1)); i++)
            {
                DataRow oRow = oTable.NewRow();
                oRow[(int)PROBLEM_GRID_COLUMNS.COMMENT_ID] = (i + 1).ToString();
                oRow[(int)PROBLEM_GRID_COLUMNS.COMMENT_TEXT] = this.m_oProject.OLProblemComments.get_ItemByIndex(i).DisplayText;
                oTable.Rows.Add(oRow); 
            }
            this.gridOLProblemComments.DataSource = oTable;
            this.gridOLProblemComments.DisplayLayout.Bands[0].Columns[(int)PROBLEM_GRID_COLUMNS.COMMENT_ID].PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows);
        }

        // unselect all rows
        private void ClearGridSelection()
        {
            if ((this.gridOLProblemComments.Selected.Rows.Count > 0))
            {
                // The active row is cleared along with the selection, so no row stays active after
                // the selection is removed.
                this.gridOLProblemComments.ActiveRow = null;
                this.gridOLProblemComments.Selected.Rows.Clear();
            }
        }

        // select a row by a shortcut
        private void SelectGridRowByShortcut(System.Windows.Forms.Shortcut shortcut)
        {
            // Alt with a top-row digit and Alt with the matching numpad digit both map to the same
            // zero-based row. A digit beyond the row count leaves iRow at -1; for example Alt+5
            // with three rows changes nothing, and so does any other key.
            int iRows = this.gridOLProblemComments.Rows.Count;
            int iRow = -1;
            switch (shortcut)
            {
                case Shortcut.Alt1:
                case (Shortcut)(Keys.Alt | Keys.NumPad1):
                    {
                        if ((iRows >= 1))
                        {
                            iRow = 0;
                        }
                        break;
                    }

                case Shortcut.Alt2:
                case (Shortcut)(Keys.Alt | Keys.NumPad2):
                    {
                        if ((iRows >= 2))
                        {
                            iRow = 1;
                        }
                        break;
                    }

                case Shortcut.Alt3:
                case (Shortcut)(Keys.Alt | Keys.NumPad3):
                    {
                        if ((iRows >= 3))
                        {
                            iRow = 2;
                        }
                        break;
                    }

                case Shortcut.Alt4:
                case (Shortcut)(Keys.Alt | Keys.NumPad4):
                    {
                        if ((iRows >= 4))
                        {
                            iRow = 3;
                        }
                        break;
                    }

                case Shortcut.Alt5:
                case (Shortcut)(Keys.Alt | Keys.NumPad5):
                    {
                        if ((iRows >= 5))
                        {
                            iRow = 4;
                        }
                        break;
                    }

                case Shortcut.Alt6:
                case (Shortcut)(Keys.Alt | Keys.NumPad6):
                    {
                        if ((iRows >= 6))
                        {
                            iRow = 5;
                        }
                        break;
                    }

                case Shortcut.Alt7:
                case (Shortcut)(Keys.Alt | Keys.NumPad7):
                    {
                        if ((iRows >= 7))
                        {
                            iRow = 6;
                        }
                        break;
                    }

                case Shortcut.Alt8:
                case (Shortcut)(Keys.Alt | Keys.NumPad8):
                    {
                        if ((iRows >= 8))
                        {
                            iRow = 7;
                        }
                        break;
                    }

                case Shortcut.Alt9:
                case (Shortcut)(Keys.Alt | Keys.NumPad9):
                    {
                        if ((iRows >= 9))
                        {
                            iRow = 8;
                        }
                        break;
                    }

                default:
                    {
                        break; 
                    }
            }
            if ((iRow > -1))
            {
                // The existing selection is cleared first, so exactly the chosen row ends up
                // selected.
                this.ClearGridSelection();
                this.gridOLProblemComments.Rows[iRow].Selected = true;
            }
        }
    }
}
