/*
 * A Windows Forms user control for editing how a database source is imported. It covers field,
 * subfield and ignored-character settings, case handling, an ordered list of search/replace
 * substitution pairs, and which source columns to use, with a live preview. The host calls
 * InitializeMembers first. It then calls SourceFileChanged, SqlSourceChanged or
 * ReloadDatabaseSettingsAtStart, and each of these stores the source state and runs UpdateGUI.
 * UpdateGUI reloads the column list and preview through GetFieldListBeforeImport, using
 * _serverConfiguration for text files or a supplied or queried table for relational sources. Most
 * setting handlers call the same reload, and all of them are gated by the shared _eventsAllowed
 * flag so that programmatic control changes do not cascade. GeneratePropertiesFromGUI reads the
 * controls back into a DatabaseProperties object.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;

using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.AdministrationUI
{
    public partial class ImportSettingsGeneralControl : UserControl
    {
        #region constants

        /// <summary>
        /// Appended to the suggested export name and to a chosen export path that has no extension;
        /// for a database named "Books" the suggested file is "SubstitutionStrings_Books.xml".
        /// </summary>
        private const string SubstitutionStringsFileExtension = ".xml";

        #endregion

        #region Fields

        /// <summary>
        /// Path of the text source or, for relational sources, the connection's DatabaseSource;
        /// GeneratePropertiesFromGUI copies it into DatabaseSource, and an empty value makes the
        /// text-file preview return without loading.
        /// </summary>
        private string _sourceFile;
        /// <summary>
        /// Decides which preview path GetFieldListBeforeImport takes and whether UpdateGUI disables
        /// the text-only delimiter controls.
        /// </summary>
        private eDatabaseType _sourceType;
        /// <summary>
        /// Gates the Enabled state of all four group boxes in UpdateGUI and whether the text-file
        /// preview is loaded at all.
        /// </summary>
        private bool _sourceFileIsReady;
        /// <summary>
        /// Only stored and passed on as UseUploadedFile; for text sources
        /// ReloadDatabaseSettingsAtStart takes it from the stored properties.
        /// </summary>
        private bool _useUploadFile;

        /// <summary>
        /// Supplies the preview data for both source types; it is null after the parameterless
        /// constructor, and ReloadDatabaseSettingsAtStart loads nothing into the controls while it
        /// is null.
        /// </summary>
        private IKSMSConfiguration _serverConfiguration;

        /// <summary>
        /// Handed out only as a newly constructed LoginCredentials by
        /// GetLoginCredentialsInformation.
        /// </summary>
        private LoginCredentials _loginCredentials;

        /// <summary>
        /// Used in the suggested export file name and written to DatabaseName by
        /// GeneratePropertiesFromGUI.
        /// </summary>
        private string _databaseName;
        /// <summary>
        /// Guard shared by the handlers: code sets it to false while it changes controls itself, so
        /// that CheckedChanged, TextChanged and similar handlers return at once instead of
        /// reloading the preview or toggling linked checkboxes again.
        /// </summary>
        private bool _eventsAllowed;

        #endregion

        #region Delegates / Events

        /// <summary>
        /// CheckIfDataForImportAreSelected passes true here when at least one column in the list is
        /// checked.
        /// </summary>
        public delegate void ColumnsSelectionChangedHandler(object sender, bool noColumnsSelected);

        /// <summary>
        /// Raised from the column list's ItemChecked handler through
        /// CheckIfDataForImportAreSelected, so the host can react to the current column selection.
        /// </summary>
        public event ColumnsSelectionChangedHandler ColumnsSelectionChanged;

        public delegate void BadLoginCredentialsHandler(object sender);

        /// <summary>
        /// Raised only through RaiseBadLoginCredentialsAfterTimeOutEvent, which does nothing when
        /// no handler is attached.
        /// </summary>
        public event BadLoginCredentialsHandler BadLoginCredentialsAfterTimeOutOccurs;

        public delegate void LoginCredentialsChangedHandler(object sender);

        public event LoginCredentialsChangedHandler LoginCredentialsChanged;


        /// <summary>
        /// Applied to a preview column whose item in the column list is unchecked; being public and
        /// static, one change affects every instance of the control.
        /// </summary>
        public static System.Drawing.Color DisableForeColorTableColumn = global::System.Drawing.Color.DarkGray;
        /// <summary>
        /// Paired with the fore color above; checking the item again sets both colors back to
        /// Color.Empty so the grid defaults apply.
        /// </summary>
        public static System.Drawing.Color DisableBackColorTableColumn = global::System.Windows.Forms.Control.DefaultBackColor;
        #endregion


        #region Ctor

        /// <summary>
        /// The designer controls must exist before InitializeMembers runs, because it may disable
        /// controls and set the column-renaming state; the defaults (empty credentials and name, no
        /// server, text file) keep the control consistent until the host supplies real values.
        /// </summary>
        public ImportSettingsGeneralControl()
        {
            InitializeComponent();

            // Will be initialize later.
            InitializeMembers(new LoginCredentials(), String.Empty, null, eDatabaseType.TextFile);
        }

        /// <summary>
        /// Resets the source to "no file, not ready" and re-enables events; it does not call
        /// UpdateGUI, so the preview and group boxes keep their current state until a source call
        /// follows.
        /// </summary>
        public void InitializeMembers(LoginCredentials oLoginCredentials, string databaseName, IKSMSConfiguration server, eDatabaseType databaseType)
        {
            _eventsAllowed = true;

            _loginCredentials = oLoginCredentials;
            _databaseName = databaseName;
            _serverConfiguration = server;

            _sourceType = databaseType;

            _sourceFile = String.Empty;
            _sourceFileIsReady = false;
            _useUploadFile = false;

            // Disable control for SQL type.
            if (databaseType == eDatabaseType.RelationalDBServer)
            {
                DisableControlsForSql();
            }
            // Column names can be edited in the list only for text files; the lightbulb picture
            // and the reminder text are shown or hidden together with that permission.
            SetColumnsRenamingAuthorization(databaseType == eDatabaseType.TextFile);
        }

        /// <summary>
        /// With bReloadSettings true, UpdateGUI gets sourceAsChanged false and reuseColumnsName
        /// true, so the text path silently keeps the current list names when the column count still
        /// matches; otherwise the source counts as changed and the user may be asked whether to
        /// keep the names.
        /// </summary>
        public void SourceFileChanged(string newSourceFile, bool useUploadFile, bool uploadDone, bool sourceFileIsReady, bool bReloadSettings)
        {
            _sourceFile = newSourceFile;
            _useUploadFile = useUploadFile;
            _sourceFileIsReady = sourceFileIsReady;
            UpdateGUI(null, null, !bReloadSettings, bReloadSettings);
        }

        /// <summary>
        /// Switches the control to relational mode and marks the source ready; the supplied preview
        /// table is used as is, its first row giving the column names with every column checked.
        /// </summary>
        public void SqlSourceChanged(DatabaseProperties connectionObject, List<List<string>> tablePreview)
        {
            _sourceType = eDatabaseType.RelationalDBServer;
            _sourceFile = connectionObject.DatabaseSource;
            _useUploadFile = false;
            _sourceFileIsReady = true;
            UpdateGUI(connectionObject, tablePreview, true, false);
        }

        /// <summary>
        /// The fields are set before the one-argument overload runs because that overload reads
        /// _sourceType to decide whether the text-only options apply.
        /// </summary>
        public void ReloadDatabaseSettingsAtStart(DatabaseProperties connectionObject, List<List<string>> tablePreview)
        {
            _sourceType = eDatabaseType.RelationalDBServer;
            _sourceFile = connectionObject.DatabaseSource;
            _sourceFileIsReady = true;
            _useUploadFile = false;

            ReloadDatabaseSettingsAtStart(connectionObject);
            // The inner overload already ran UpdateGUI with no table and no properties; in
            // relational mode that pass returns without filling anything, so this second call is
            // the one that fills the column list and preview from tablePreview.
            UpdateGUI(connectionObject, tablePreview, false, true);
        }

        /// <summary>
        /// Copies stored settings into the controls while events are off. Each delimiter string is
        /// split into its tab or space checkboxes plus a text box holding the remainder after
        /// Utilities.RemoveSpaceAndTabFromString. For example, a FieldDelimiter of ";" followed by
        /// a tab checks the Tab box, and the text box gets the cleaned ";".
        /// </summary>
        public void ReloadDatabaseSettingsAtStart(DatabaseProperties databaseProperties)
        {
            // Without this, each Checked or Text assignment below would trigger a preview reload
            // and the mutual-exclusion handlers partway through loading.
            _eventsAllowed = false;

            // When either value is null no control is changed, but UpdateGUI still runs to refresh
            // the enabled states.
            if ((_serverConfiguration != null) && (databaseProperties != null))
            {
                // 'First line is caption' is useful only for the text file database type.
                if (_sourceType == eDatabaseType.TextFile)
                {
                    _useUploadFile = databaseProperties.UseUploadedFile;
                    checkBox_FirstLineIsCaption.Checked = databaseProperties.FirstLineContainsCaption;
                }

                checkBox_IgnoreCase.Checked = databaseProperties.IgnoreCase;

                // The checkbox is hidden but still holds the value, so GeneratePropertiesFromGUI
                // writes back the same DatabaseIsActive it was given.
                checkBox_DBActiveAtStart.Visible = false;        // ("Database is activated at start-up" option) we choose to not display this information. minimized display !
                checkBox_DBActiveAtStart.Checked = databaseProperties.DatabaseIsActive;

                // A space in the stored ignore characters is represented by the checkbox rather
                // than by the text box.
                checkBox_IgnoreCharSpace.Checked = (databaseProperties.IgnoreCharacters.Contains(" "));         // ("Ignore space" option)

                string val = databaseProperties.IgnoreCharacters;
                Utilities.RemoveSpaceAndTabFromString(ref val);
                textBox_CharIgnore.Text = val;

                checkBox_FieldDelim_Tab.Checked = (databaseProperties.FieldDelimiter.Contains("\t"));           // ("Tab" option)

                val = databaseProperties.FieldDelimiter;
                Utilities.RemoveSpaceAndTabFromString(ref val);
                textBox_FieldDelim.Text = val;

                checkBox_SubFieldDelim_Tab.Checked = databaseProperties.SubfieldDelimiter.Contains("\t");          // ("Tab" option)
                checkBox_SubfieldDelim_Space.Checked = databaseProperties.SubfieldDelimiter.Contains(" ");         // ("Space" option)

                val = databaseProperties.SubfieldDelimiter;
                Utilities.RemoveSpaceAndTabFromString(ref val);
                textBox_SubfieldDelim.Text = val;

                // Rows are appended to whatever the substitution grid already holds; the grid is
                // not cleared first.
                foreach (SubstitutionPair substitutionPair in databaseProperties.SubstitutionPairs)
                {
                    GridView_StringSubstitution.Rows.Add();
                    // Rows.Add appends at the end, so the last index is the new row.
                    int lastRow = GridView_StringSubstitution.Rows.Count - 1;
                    GridView_StringSubstitution.Rows[lastRow].Cells["SearchText"].Value = substitutionPair.SearchText;
                    GridView_StringSubstitution.Rows[lastRow].Cells["ReplaceText"].Value = substitutionPair.ReplaceText;
                }

                // Indexes ColumnMask with the same i as ColumnTitle, so the mask must be at least
                // as long as the title list.
                listView_ColumnsToUse.Items.Clear();
                for (int i = 0, lengthx = databaseProperties.ColumnInformation.ColumnTitle.Count; i < lengthx; i++)
                {
                    listView_ColumnsToUse.Items.Add(databaseProperties.ColumnInformation.ColumnTitle[i]);
                    listView_ColumnsToUse.Items[i].Checked = databaseProperties.ColumnInformation.ColumnMask[i];
                }
            }

            // reuseColumnsName is true so that, for a text file whose first line has the same
            // column count, the names just loaded into the list are kept rather than rebuilt.
            UpdateGUI(null, null, false, true);

            // Events are switched back on only after the final UpdateGUI call has finished.
            _eventsAllowed = true;
        }

        #endregion

        #region Events

        /// <summary>
        /// Space and tab are swallowed by replacing the key with '\0'. Control keys such as
        /// backspace pass through unchanged. Any other character is appended to the end of the text
        /// by this code, and Handled stops the text box from inserting it a second time.
        /// </summary>
        private void textBox_CharIgnore_KeyPress(object sender, KeyPressEventArgs e)
        {
            if ((e.KeyChar != Constants.SPACE) && (e.KeyChar != Constants.TAB))
            {
                try
                {
                    if (char.IsControl(e.KeyChar))
                    {
                        return;
                    }
                    // The character is appended at the end of the text regardless of where the
                    // caret is.
                    string val = textBox_CharIgnore.Text + e.KeyChar;
                    Utilities.RemoveSpaceAndTabFromString(ref val);
                    textBox_CharIgnore.Text = val;
                    e.Handled = true;
                }
                catch (Exception ex)
                {
                    MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
            else
            {
                e.KeyChar = '\0';
            }
        }

        // Fade away unauthorized characters
        private void textBox_FieldDelim_TextChanged(object sender, EventArgs e)
        {
            // The text is first cleaned with RemoveSpaceAndTabFromString. If a character appears
            // in both the field and subfield boxes, it is removed from this box and an exception
            // carries the message to the catch block. Otherwise the cleaned text is written back
            // and the preview is rebuilt. With field ";," and subfield ",", the field box becomes
            // ";" and the message names ','.
            if (_eventsAllowed)
            {
                try
                {
                    string newText = textBox_FieldDelim.Text;
                    Utilities.RemoveSpaceAndTabFromString(ref newText);

                    char duplicatedCharacter;
                    if(CompareFieldDelimWithSubfieldDelim(out duplicatedCharacter))
                    {
                        // Assigning Text raises TextChanged again while events are still allowed,
                        // so the nested call, which no longer finds a conflict, reloads the
                        // preview with the shortened text before this call throws.
                        textBox_FieldDelim.Text = textBox_FieldDelim.Text.Replace(duplicatedCharacter.ToString(), "");

                        // The exception is only a way to reach the catch block's message box; the
                        // text has already been corrected at this point.
                        throw new Exception(
                            string.Format(MainAdministrationDialog_lng.FieldAndSubfieldContainsSameChar,
                                          duplicatedCharacter));
                    }

                    textBox_FieldDelim.Text = newText;

                    // sourceAsChanged and reuseColumnsName are both false, so a text-file reload
                    // rebuilds the column list from the new first line, with every column checked
                    // and the names reset.
                    GetFieldListBeforeImport(null, null, false, false);
                }
                catch (Exception ex)
                {
                    MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
        }

        /// <summary>
        /// Returns the first character of the field box that also occurs in the subfield box; with
        /// ";|" and "|" it reports '|'. If either box is empty it returns false, and foundCharacter
        /// keeps the placeholder '0'. Only the typed text is compared; the tab and space checkboxes
        /// are kept apart by their own handlers.
        /// </summary>
        private bool CompareFieldDelimWithSubfieldDelim(out char foundCharacter)
        {
            var fieldDelimString = textBox_FieldDelim.Text;
            var subFieldDelimString = textBox_SubfieldDelim.Text;
            foundCharacter = '0';

            if (string.IsNullOrEmpty(fieldDelimString) || string.IsNullOrEmpty(subFieldDelimString))
            {
                return false;
            }

            foreach (var fieldCharacter in fieldDelimString)
            {
                // All returns true when no subfield character equals this field character, so the
                // loop moves on to the next one.
                if (subFieldDelimString.All(subfieldCharacter => fieldCharacter != subfieldCharacter))
                    continue;

                foundCharacter = fieldCharacter;
                return true;
            }
            return false;
        }

        // Fade away unauthorized characters
        private void textBox_SubfieldDelim_TextChanged(object sender, EventArgs e)
        {
            // Mirrors the field-delimiter handler: a conflicting character is removed from the
            // subfield box instead, and the message is shown with an information icon.
            if (_eventsAllowed)
            {
                try
                {
                    string newText = textBox_SubfieldDelim.Text;
                    Utilities.RemoveSpaceAndTabFromString(ref newText);

                    char duplicatedCharacter;
                    if(CompareFieldDelimWithSubfieldDelim(out duplicatedCharacter))
                    {
                        textBox_SubfieldDelim.Text = textBox_SubfieldDelim.Text.Replace(duplicatedCharacter.ToString(), "");

                        throw new Exception(
                            string.Format(MainAdministrationDialog_lng.FieldAndSubfieldContainsSameChar,
                                          duplicatedCharacter));
                    }

                    textBox_SubfieldDelim.Text = newText;

                    GetFieldListBeforeImport(null, null, false, false);
                }
                catch (Exception ex)
                {
                    MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
            }
        }

        // Fade away unauthorized characters
        private void textBox_CharIgnore_TextChanged(object sender, EventArgs e)
        {
            // Unlike the delimiter boxes, there is no conflict check here; the text is cleaned,
            // written back and the preview reloaded.
            if (_eventsAllowed)
            {
                try
                {
                    string val = textBox_CharIgnore.Text;
                    Utilities.RemoveSpaceAndTabFromString(ref val);
                    textBox_CharIgnore.Text = val;
                    GetFieldListBeforeImport(null, null, false, false);
                }
                catch (Exception ex)
                {
                    MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
        }

        /// <summary>
        /// Only reloads the preview; there is no mutual-exclusion logic here.
        /// </summary>
        private void checkBox_CharIgnore_Space_CheckedChanged(object sender, EventArgs e)
        {
            if (_eventsAllowed)
            {
                try
                {
                    GetFieldListBeforeImport(null, null, false, false);
                }
                catch (Exception ex)
                {
                    MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }

        }

        /// <summary>
        /// Attached to the checkbox's Click event in the designer, so it runs after a user click
        /// has toggled Checked. Tab cannot be both the field and the subfield delimiter, so
        /// checking it here clears the subfield Tab box while events are off, preventing that box's
        /// handler from running a second reload.
        /// </summary>
        private void checkBox_FieldDelim_Tab_CheckedChanged(object sender, EventArgs e)
        {
            if (!_eventsAllowed)
            {
                return;
            }

            try
            {
                _eventsAllowed = false;
                if (checkBox_FieldDelim_Tab.Checked && checkBox_SubFieldDelim_Tab.Checked)
                {
                    checkBox_SubFieldDelim_Tab.Checked = false;
                }
                _eventsAllowed = true;

                GetFieldListBeforeImport(null, null, false, false);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Counterpart of the field Tab handler: checking subfield Tab clears field Tab, so at most
        /// one of the two boxes stays checked.
        /// </summary>
        private void checkBox_SubFieldDelim_Tab_CheckedChanged(object sender, EventArgs e)
        {
            if (!_eventsAllowed)
            {
                return;
            }

            try
            {
                _eventsAllowed = false;
                if (checkBox_FieldDelim_Tab.Checked && checkBox_SubFieldDelim_Tab.Checked)
                {
                    checkBox_FieldDelim_Tab.Checked = false;
                }
                _eventsAllowed = true;

                GetFieldListBeforeImport(null, null, false, false);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// A space cannot be both a subfield delimiter and an ignored character. Checking this box
        /// clears "ignore space". That box is wired to CheckedChanged, so its handler fires but
        /// returns at once because events are off.
        /// </summary>
        private void checkBox_SubfieldDelim_Space_CheckedChanged(object sender, EventArgs e)
        {
            if (!_eventsAllowed)
            {
                return;
            }

            try
            {
                _eventsAllowed = false;
                if (checkBox_SubfieldDelim_Space.Checked && checkBox_IgnoreCharSpace.Checked)
                {
                    checkBox_IgnoreCharSpace.Checked = false;
                }
                _eventsAllowed = true;

                GetFieldListBeforeImport(null, null, false, false);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Counterpart of the handler above: checking "ignore space" clears the subfield Space box,
        /// then the preview is reloaded once.
        /// </summary>
        private void checkBox_IgnoreCharSpace_CheckedChanged(object sender, EventArgs e)
        {
            if (!_eventsAllowed)
            {
                return;
            }

            try
            {
                _eventsAllowed = false;
                if (checkBox_SubfieldDelim_Space.Checked && checkBox_IgnoreCharSpace.Checked)
                {
                    checkBox_SubfieldDelim_Space.Checked = false;
                }
                _eventsAllowed = true;

                GetFieldListBeforeImport(null, null, false, false);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Runs on Click, after the toggle. The user's answer is passed as reuseColumnsName: Yes
        /// keeps the current list names when the column count still matches; No rebuilds the names
        /// from the first line or from generated field names.
        /// </summary>
        private void checkBox_FirstLineIsCaption_CheckedChanged(object sender, EventArgs e)
        {
            if (!_eventsAllowed)
            {
                return;
            }

            try
            {
                DialogResult answer = MessageBox.Show(MainAdministrationDialog_lng.OverwriteColumnNames, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.YesNo, MessageBoxIcon.Error);
                GetFieldListBeforeImport(null, null, false, (answer == DialogResult.Yes));
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Validates the two boxes, then either appends a new row or, after the user confirms,
        /// overwrites the row that already uses the same search text. The affected row becomes the
        /// only selection, and button states and the preview are refreshed. Answering No to the
        /// duplicate prompt leaves the grid unchanged.
        /// </summary>
        private void button_Add_Click(object sender, EventArgs e)
        {
            if (!_eventsAllowed)
            {
                return;
            }

            int rowIndexToModify = -1;

            string searchText = textBox_SearchText.Text;
            string replaceText = textBox_ReplaceText.Text;
            if (!AreInputDataValids(searchText, replaceText))
            {
                return;
            }

            // AreInputDataValids already rejects identical strings; this also rejects a
            // replacement that contains the search text, such as search "ab" with replace "xaby".
            if (replaceText.Contains(searchText))
            {
                var columnTitle = GridView_StringSubstitution.Columns["SearchText"] != null
                                      ? GridView_StringSubstitution.Columns["SearchText"].HeaderText
                                      : "";
                MessageBox.Show(String.Format(MainAdministrationDialog_lng.ErrorSearchPartOfReplaceText,
                                              searchText, columnTitle), MainAdministrationDialog_lng.QUANODOR_Administration,
                                MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            // Each row's SearchText value is converted with ToString, so the cell must be
            // non-null; if several rows matched, the last confirmed one would be overwritten.
            for (int i = 0; i < GridView_StringSubstitution.Rows.Count; i++)
            {
                if (GridView_StringSubstitution.Rows[i].Cells["SearchText"].Value.ToString() == searchText)
                {
                    DialogResult answer = MessageBox.Show(MainAdministrationDialog_lng.SearchTextAlreadyUsed, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                    if (answer != DialogResult.Yes)
                    {
                        return;
                    }
                    rowIndexToModify = i;
                }
            }

            int rowIndex;
            if (rowIndexToModify == -1)
            {
                GridView_StringSubstitution.Rows.Add();                         // Add a new line
                rowIndex = GridView_StringSubstitution.Rows.Count - 1;              // Index of this new line
            }
            else
            {
                rowIndex = rowIndexToModify;                                        // Index of the line to overwrite
            }

            GridView_StringSubstitution.Rows[rowIndex].Cells["SearchText"].Value = searchText;
            GridView_StringSubstitution.Rows[rowIndex].Cells["ReplaceText"].Value = replaceText;

            // Each read of SelectedRows builds a fresh collection, so the loop runs once per row
            // selected at the start, and every pass deselects whatever is currently first, leaving
            // nothing selected.
            foreach (DataGridViewRow r in GridView_StringSubstitution.SelectedRows)
            {
                GridView_StringSubstitution.SelectedRows[0].Selected = false;                                   // Deselect all others rows
            }

            GridView_StringSubstitution.Rows[rowIndex].Selected = true;                                     // Select it


            // Row count and selection have both changed, so every button that depends on them is
            // recomputed; Add is left alone because the text boxes are unchanged.
            ManageDisplayUpDownButton();
            ManageDisplayDeleteButton();
            ManageDisplayModifyButton();
            ManageDisplayExportStringSubstitutionButton();

            GetFieldListBeforeImport(null, null, false, false);
        }

        /// <summary>
        /// The selected count is read once, and then the current first selected row is removed on
        /// each pass. Indexes shift after every removal, so each index is read fresh rather than
        /// taken from a stored list.
        /// </summary>
        private void button_Delete_Click(object sender, EventArgs e)
        {
            if (!_eventsAllowed)
            {
                return;
            }

            int nbRowsSelected = GridView_StringSubstitution.SelectedRows.Count;
            if (nbRowsSelected > 0)
            {
                for (int j = 0; j < nbRowsSelected; j++)
                {
                    int rowToRemove = GridView_StringSubstitution.SelectedRows[0].Index;
                    GridView_StringSubstitution.Rows.RemoveAt(rowToRemove);
                }
            }

            ManageDisplayUpDownButton();
            ManageDisplayDeleteButton();
            ManageDisplayModifyButton();
            ManageDisplayExportStringSubstitutionButton();

            GetFieldListBeforeImport(null, null, false, false);
        }

        /// <summary>
        /// Works only on exactly one selected row: nothing happens with no selection, and several
        /// selected rows produce an error message. The input is validated the same way as for Add,
        /// the row is refused if another row already has the same search text, and then the
        /// selected row's two cells are overwritten.
        /// </summary>
        private void button_Modify_Click(object sender, EventArgs e)
        {
            if (!_eventsAllowed)
            {
                return;
            }

            string searchText = textBox_SearchText.Text;
            string replaceText = textBox_ReplaceText.Text;

            if (GridView_StringSubstitution.SelectedRows.Count == 0)
            {
                return;
            }

            if (GridView_StringSubstitution.SelectedRows.Count > 1)
            {
                MessageBox.Show(String.Format(MainAdministrationDialog_lng.ErrMultiRowSelection, searchText,
                                              GridView_StringSubstitution.Columns["SearchText"].HeaderText), MainAdministrationDialog_lng.QUANODOR_Administration,
                                MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            if (!AreInputDataValids(searchText, replaceText))
            {
                return;
            }

            for (int i = 0; i < GridView_StringSubstitution.Rows.Count; i++)
            {
                if ((GridView_StringSubstitution.Rows[i].Cells["SearchText"].Value.ToString() == searchText) &&
                    (GridView_StringSubstitution.Rows[i].Index != GridView_StringSubstitution.SelectedRows[0].Index))
                {
                    // The message box offers Yes and No, but the result is not read; either answer
                    // returns without changing the row.
                    MessageBox.Show(MainAdministrationDialog_lng.SearchTextAlreadyUsed, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.YesNo, MessageBoxIcon.Information);
                    return;
                }
            }

            GridView_StringSubstitution.SelectedRows[0].Cells["ReplaceText"].Value = replaceText;
            GridView_StringSubstitution.SelectedRows[0].Cells["SearchText"].Value = searchText;

            GetFieldListBeforeImport(null, null, false, false);
        }

        /// <summary>
        /// Does nothing but inform the user when the grid is empty. Otherwise it suggests a file
        /// name, appends ".xml" if the chosen path has none, and writes all grid rows in display
        /// order with SubstitutionPairsUtility.StreamSubsitutionPairs. StreamWriter replaces an
        /// existing file at that path.
        /// </summary>
        private void button_ExportStringSubstitution_Click(object sender, EventArgs e)
        {
            if (!_eventsAllowed)
            {
                return;
            }

            if (GridView_StringSubstitution.Rows.Count == 0)
            {
                MessageBox.Show(MainAdministrationDialog_lng.NoSubStringsToExport, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }

            try
            {
                saveFileDialog_ExportSubStrings.Title = MainAdministrationDialog_lng.FileSelectionExportSubStrings;
                saveFileDialog_ExportSubStrings.Filter = MainAdministrationDialog_lng.FilterSubStrings;
                saveFileDialog_ExportSubStrings.FileName = "SubstitutionStrings_" + _databaseName + SubstitutionStringsFileExtension;
                DialogResult res = saveFileDialog_ExportSubStrings.ShowDialog();
                if(res != DialogResult.OK)
                {
                    return;
                }
                string fileName = saveFileDialog_ExportSubStrings.FileName;
                // "pairs" becomes "pairs.xml", while "pairs.txt" keeps its own extension.
                if(!Path.HasExtension(fileName))
                {
                    fileName += SubstitutionStringsFileExtension;
                }

                using (var writer = new StreamWriter(fileName))
                {
                    Galtarix.QUANODOR.Global.SubstitutionPairsUtility.StreamSubsitutionPairs(GetSubstitutionPairsFromUi(), writer);
                }
            }
            catch (Exception ex)
            {
                System.Windows.Forms.MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// When the grid already has rows, Yes replaces them, No appends to them and Cancel stops.
        /// An empty grid counts as Yes. The file is parsed before the grid is touched, so a read
        /// error leaves the existing rows unchanged. Imported pairs are added without checking for
        /// search texts already in the grid.
        /// </summary>
        private void button_ImportStringSubstitution_Click(object sender, EventArgs e)
        {
            if (!_eventsAllowed)
            {
                return;
            }

            try
            {
                var replaceCurrentSubstitutes = DialogResult.Yes;
                if (GridView_StringSubstitution.Rows.Count > 0)
                {
                    replaceCurrentSubstitutes =
                        MessageBox.Show(MainAdministrationDialog_lng.MessageImportSubStrings,
                            MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);

                    if (replaceCurrentSubstitutes == DialogResult.Cancel)
                    {
                        return;
                    }
                }

                openFileDialog_ImportSubStrings.Title = MainAdministrationDialog_lng.FileSelectionImportSubStrings;
                openFileDialog_ImportSubStrings.Filter = MainAdministrationDialog_lng.FilterSubStrings;
                DialogResult res = openFileDialog_ImportSubStrings.ShowDialog();
                if (res != DialogResult.OK)
                {
                    return;
                }
                string fileName = openFileDialog_ImportSubStrings.FileName;

                List<SubstitutionPair> substitutionPairs;
                try
                {
                    using (var readStream = new FileStream(fileName, FileMode.Open, FileAccess.Read))
                    {
                        substitutionPairs = Galtarix.QUANODOR.Global.SubstitutionPairsUtility.GetSubsitutionPairsFromStream(readStream);
                    }
                }
                catch (Exception ex1)
                {
                    MessageBox.Show(ex1.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }

                // Clearing happens only after a successful read, which is why the answer was
                // stored earlier instead of acting on it straight away.
                if (replaceCurrentSubstitutes == DialogResult.Yes)
                {
                    GridView_StringSubstitution.Rows.Clear();
                }

                SetAndSelectSubstitutionPairsToUi(substitutionPairs);
                GetFieldListBeforeImport(null, null, false, false);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Pairs come out in grid display order, so moving rows up or down changes the order in the
        /// exported file; every cell must be non-null because ToString is called on it.
        /// </summary>
        private List<SubstitutionPair> GetSubstitutionPairsFromUi()
        {
            var ret = new List<SubstitutionPair>();

            for (var i = 0; i < GridView_StringSubstitution.Rows.Count; i++)
            {
                string replaceText = GridView_StringSubstitution.Rows[i].Cells["ReplaceText"].Value.ToString();
                string searchText = GridView_StringSubstitution.Rows[i].Cells["SearchText"].Value.ToString();
                ret.Add(new SubstitutionPair(searchText, replaceText));
            }

            return ret;
        }

        //not clean called after clear selection and set all new occurenced accesible via pairs.
        private void SetAndSelectSubstitutionPairsToUi(List<SubstitutionPair> substitutionPairs)
        {
            // A null or empty list changes neither the rows nor the selection. Otherwise the old
            // selection is cleared and every added row is selected, so after an import exactly the
            // imported rows are highlighted.
            if (substitutionPairs == null || substitutionPairs.Count == 0)
            {
                return;
            }

            GridView_StringSubstitution.ClearSelection();
            foreach (var pair in substitutionPairs)
            {
                var rowIndex = GridView_StringSubstitution.Rows.Add();
                var row = GridView_StringSubstitution.Rows[rowIndex];

                row.Cells["ReplaceText"].Value = pair.ReplaceText;
                row.Cells["SearchText"].Value = pair.SearchText;
                //selected in loop;
                row.Selected = true;
            }
        }

        /// <summary>
        /// Attached to the grid's Click event. It copies the first entry of SelectedRows into the
        /// edit boxes only when both its texts are non-empty, so a row with an empty replacement
        /// leaves the boxes as they were. Modify, Delete and the arrow buttons are then
        /// re-evaluated.
        /// </summary>
        private void GridView_StringSubstitution_SelectionChanged(object sender, EventArgs e)
        {
            if (_eventsAllowed)
            {
                if (GridView_StringSubstitution.SelectedRows.Count > 0)
                {
                    string replaceText = string.Empty;
                    string searchText = string.Empty;

                    // Get the first value
                    searchText = (string)GridView_StringSubstitution.SelectedRows[0].Cells["SearchText"].Value;
                    // The direct string casts assume the cells hold strings, which is what every
                    // add path in this control stores.
                    replaceText = (string)GridView_StringSubstitution.SelectedRows[0].Cells["ReplaceText"].Value;

                    if (!String.IsNullOrEmpty(searchText) && !String.IsNullOrEmpty(replaceText))
                    {
                        textBox_ReplaceText.Text = replaceText;
                        textBox_SearchText.Text = searchText;
                    }
                }

                ManageDisplayModifyButton();
                ManageDisplayDeleteButton();
                ManageDisplayUpDownButton();
            }
        }

        /// <summary>
        /// Moves each selected row up by one by swapping its two cell values with the row above.
        /// Nothing moves when the first row is part of the selection. Indexes are processed in
        /// ascending order so adjacent selections move as a block: with rows A,B,C,D and C,D
        /// selected, the swaps give A,C,B,D and then A,C,D,B.
        /// </summary>
        private void button_MoveUp_Click(object sender, EventArgs e)
        {
            if (!_eventsAllowed)
            {
                return;
            }

            try
            {
                if (GridView_StringSubstitution.Rows.Count == 0)
                {
                    return;
                }

                // Check if first line selected
                DataGridViewRow valTemp = GridView_StringSubstitution.Rows[0];
                // Moving stops here so that Rows[rowIndex - 1] below is never -1.
                if (GridView_StringSubstitution.SelectedRows.Contains(valTemp))
                    return;

                List<int> v_Index = new List<int>();
                for (int i = 0; i < GridView_StringSubstitution.SelectedRows.Count; i++)
                {
                    // Store each selected row index
                    v_Index.Add(GridView_StringSubstitution.SelectedRows[i].Index);
                }

                // Sort the row index by the growing order
                v_Index.Sort();

                // Only the two cell values are swapped, not the row objects, so any other row
                // state stays at its old index.
                for (int i = 0; i < v_Index.Count; i++)
                {
                    int rowIndex = v_Index[i];

                    string tempReplaceText = (string)GridView_StringSubstitution.Rows[rowIndex].Cells["ReplaceText"].Value;           // rowIndex
                    string tempSearchText = (string)GridView_StringSubstitution.Rows[rowIndex].Cells["SearchText"].Value;             // rowIndex

                    string currentReplaceText = (string)GridView_StringSubstitution.Rows[rowIndex - 1].Cells["ReplaceText"].Value;        // rowIndex - 1
                    string currentSearchText = (string)GridView_StringSubstitution.Rows[rowIndex - 1].Cells["SearchText"].Value;          // rowIndex - 1

                    // rowIndex - 1
                    GridView_StringSubstitution.Rows[rowIndex].Cells["ReplaceText"].Value = currentReplaceText;
                    GridView_StringSubstitution.Rows[rowIndex].Cells["SearchText"].Value = currentSearchText;

                    // rowIndex
                    GridView_StringSubstitution.Rows[rowIndex - 1].Cells["ReplaceText"].Value = tempReplaceText;
                    GridView_StringSubstitution.Rows[rowIndex - 1].Cells["SearchText"].Value = tempSearchText;
                }

                // Select automatically the line destination
                for (int i = 0; i < v_Index.Count; i++)
                {
                    // Ascending order also makes the selection follow correctly: for selected rows
                    // 2 and 3, row 1 is selected, then row 3 is deselected and row 2 reselected,
                    // leaving rows 1 and 2 selected.
                    int rowIndex = v_Index[i];

                    GridView_StringSubstitution.Rows[rowIndex].Selected = false;
                    GridView_StringSubstitution.Rows[rowIndex - 1].Selected = true;
                }

                ManageDisplayUpDownButton();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Mirror of the move-up logic. Indexes are processed in decreasing order so that a lower
        /// row never swaps into a position a higher selected row has not left yet. With A,B,C,D and
        /// B,C selected, the swaps give A,B,D,C and then A,D,B,C, and the selection ends on rows 2
        /// and 3.
        /// </summary>
        private void button_MoveDown_Click(object sender, EventArgs e)
        {
            if (!_eventsAllowed)
            {
                return;
            }
            try
            {
                if (GridView_StringSubstitution.Rows.Count == 0)
                {
                    return;
                }

                // Check if last line selected
                DataGridViewRow lastRow = GridView_StringSubstitution.Rows[GridView_StringSubstitution.Rows.Count - 1];
                // Moving stops here so that Rows[rowIndex + 1] below always exists.
                if (GridView_StringSubstitution.SelectedRows.Contains(lastRow))
                {
                    return;
                }

                List<int> v_Index = new List<int>();
                for (int i = 0; i < GridView_StringSubstitution.SelectedRows.Count; i++)
                {
                    // Store each selected row index
                    v_Index.Add(GridView_StringSubstitution.SelectedRows[i].Index);
                }

                // Sort the row index by the decreasing order
                v_Index.Sort(SortDecreasingOrder);

                for (int i = 0; i < v_Index.Count; i++)
                {
                    int rowIndex = v_Index[i];

                    string tempReplaceText = (string)GridView_StringSubstitution.Rows[rowIndex + 1].Cells["ReplaceText"].Value;         // rowIndex + 1
                    string tempSearchText = (string)GridView_StringSubstitution.Rows[rowIndex + 1].Cells["SearchText"].Value;           // rowIndex + 1

                    string currentReplaceText = (string)GridView_StringSubstitution.Rows[rowIndex].Cells["ReplaceText"].Value;          // rowIndex
                    string currentSearchText = (string)GridView_StringSubstitution.Rows[rowIndex].Cells["SearchText"].Value;            // rowIndex

                    // rowIndex + 1
                    GridView_StringSubstitution.Rows[rowIndex + 1].Cells["ReplaceText"].Value = currentReplaceText;
                    GridView_StringSubstitution.Rows[rowIndex + 1].Cells["SearchText"].Value = currentSearchText;

                    // rowIndex
                    GridView_StringSubstitution.Rows[rowIndex].Cells["ReplaceText"].Value = tempReplaceText;
                    GridView_StringSubstitution.Rows[rowIndex].Cells["SearchText"].Value = tempSearchText;
                }

                // Select automatically the line destination
                for (int i = 0; i < v_Index.Count; i++)
                {
                    int rowIndex = v_Index[i];

                    GridView_StringSubstitution.Rows[rowIndex].Selected = false;
                    GridView_StringSubstitution.Rows[rowIndex + 1].Selected = true;
                }

                ManageDisplayUpDownButton();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Add is enabled only when the search box is non-empty.
        /// </summary>
        private void textBox_SearchText_TextChanged(object sender, EventArgs e)
        {
            ManageDisplayAddButton();
        }

        /// <summary>
        /// Re-evaluates Add here too, although only the search box decides it; an empty replacement
        /// is allowed.
        /// </summary>
        private void textBox_ReplaceText_TextChanged(object sender, EventArgs e)
        {
            ManageDisplayAddButton();
        }

        /// <summary>
        /// Applies only when exactly one item is selected and the label actually changed. Any
        /// existing item with the same text, including the item being edited, cancels the edit with
        /// a message. Otherwise the preview column at the same index gets the new header, on the
        /// assumption that list items and preview columns share the same order.
        /// </summary>
        private void listView_ColumnsToUse_AfterLabelEdit(object sender, LabelEditEventArgs e)
        {
            if (!_eventsAllowed)
            {
                return;
            }

            try
            {
                if (listView_ColumnsToUse.SelectedItems.Count != 1)
                {
                    return;
                }

                // The label was not changed
                if (e.Label == null)
                {
                    return;
                }

                // Check if the column name is twice
                foreach (ListViewItem li in listView_ColumnsToUse.Items)
                {
                    // Setting CancelEdit makes the list keep the old text; the throw then routes
                    // the message to the catch block.
                    if (li.Text == e.Label)
                    {
                        e.CancelEdit = true;
                        throw new Exception(MainAdministrationDialog_lng.ColumnNameTwice);
                    }
                }

                // Correct index but we can create an error if the underline array has not the same size
                int rowIndex = listView_ColumnsToUse.SelectedItems[0].Index;

                // Rename the column in the preview
                gridTableRecordsPreview.Columns[rowIndex].HeaderText = e.Label;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Also fires when code sets Checked on list items while events are allowed. An unchecked
        /// item greys its preview column and a checked one restores the default colors, but only
        /// when the preview has a column at that index. The host is then told whether any column
        /// remains checked.
        /// </summary>
        private void listView_ColumnsToUse_ItemChecked(object sender, ItemCheckedEventArgs e)
        {
            if (!_eventsAllowed)
            {
                return;
            }

            try
            {
                int rowIndex = e.Item.Index;

                // Grey out the column when unchecked
                if (gridTableRecordsPreview.Columns.Count > rowIndex)
                {
                    if (e.Item.Checked)
                    {
                        gridTableRecordsPreview.Columns[rowIndex].DefaultCellStyle.ForeColor = System.Drawing.Color.Empty;
                        gridTableRecordsPreview.Columns[rowIndex].DefaultCellStyle.BackColor = System.Drawing.Color.Empty;
                    }
                    else
                    {
                        gridTableRecordsPreview.Columns[rowIndex].DefaultCellStyle.ForeColor = DisableForeColorTableColumn;
                        gridTableRecordsPreview.Columns[rowIndex].DefaultCellStyle.BackColor = DisableBackColorTableColumn;
                    }

                    gridTableRecordsPreview.Refresh();
                }

                // Check if data for import are selected
                CheckIfDataForImportAreSelected();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// The same handler is attached to the control and to every group box, so F1 opens help
        /// wherever the key preview is raised.
        /// </summary>
        private void CtlImportSettings_General_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
        {
            if (e.KeyCode == Keys.F1)
            {
                OpenHelp();
            }
        }

        #endregion

        #region Interface (functions to be used)

        /// <summary>
        /// Invoking only after the null check means that nothing happens when no handler is
        /// subscribed.
        /// </summary>
        private void RaiseColumnsSelectionChangeddEvent(bool bNoColumnsSelected)
        {
            //Raise the event
            if (ColumnsSelectionChanged != null)
            {
                ColumnsSelectionChanged(this, bNoColumnsSelected);
            }
        }

        /// <summary>
        /// Same null-check pattern for the timeout notification.
        /// </summary>
        private void RaiseBadLoginCredentialsAfterTimeOutEvent()
        {
            //Raise the event
            if (BadLoginCredentialsAfterTimeOutOccurs != null)
            {
                BadLoginCredentialsAfterTimeOutOccurs(this);
            }
        }

        /// <summary>
        /// Same null-check pattern for the credentials-changed notification.
        /// </summary>
        private void RaiseLoginCredentialsChangedEvent()
        {
            //Raise the event
            if (LoginCredentialsChanged != null)
            {
                LoginCredentialsChanged(this);
            }
        }

        #endregion

        #region Friend Function

        /// <summary>
        /// Only the column list is emptied; the preview grid keeps its current columns.
        /// </summary>
        internal void ClearColumnsToUse()
        {
            listView_ColumnsToUse.Items.Clear();
        }

        #endregion

        #region Internal Function

        /// <summary>
        /// Order matters here. SQL-only restrictions are applied first, then the list and preview
        /// are reloaded, then the four groups are enabled or disabled by _sourceFileIsReady, and
        /// the buttons that depend on grid content are computed last. Update repaints the control
        /// immediately instead of waiting for the message loop.
        /// </summary>
        private void UpdateGUI(DatabaseProperties databaseProperties, List<List<string>> previewTable, bool sourceAsChanged, bool reuseColumnsName)
        {
            // Disable controls for SQL type
            if (_sourceType == eDatabaseType.RelationalDBServer)
            {
                DisableControlsForSql();
            }

            GetFieldListBeforeImport(databaseProperties, previewTable, sourceAsChanged, reuseColumnsName);

            groupBox_ColumnsToUse.Enabled = _sourceFileIsReady;

            // 'Import settings' tools are enabled if a serverSide file or a text file (only!) has been defined
            groupBox_ImportOptions.Enabled = _sourceFileIsReady;
            groupBox_StringSubstitution.Enabled = _sourceFileIsReady;
            groupBox_TablePreview.Enabled = _sourceFileIsReady;

            GridView_StringSubstitution.ColumnHeadersVisible = _sourceFileIsReady;

            // Set the buttons if the import settings has been enabled
            ManageDisplayUpDownButton();
            ManageDisplayDeleteButton();
            ManageDisplayModifyButton();
            ManageDisplayAddButton();
            ManageDisplayExportStringSubstitutionButton();

            Update();
        }

        /// <summary>
        /// Delete needs at least one selected row; it can remove several at once.
        /// </summary>
        private void ManageDisplayDeleteButton()
        {
            if (GridView_StringSubstitution.SelectedRows.Count == 0)
            {
                button_Delete.Enabled = false;
                return;
            }
            button_Delete.Enabled = true;
        }

        /// <summary>
        /// Export has nothing to write without at least one row.
        /// </summary>
        private void ManageDisplayExportStringSubstitutionButton()
        {
            if (GridView_StringSubstitution.Rows.Count == 0)
            {
                button_ExportStringSubstitution.Enabled = false;
                return;
            }
            button_ExportStringSubstitution.Enabled = true;
        }

        /// <summary>
        /// Depends only on the search text, because an empty replacement is a valid pair.
        /// </summary>
        private void ManageDisplayAddButton()
        {
            if (!String.IsNullOrEmpty(textBox_SearchText.Text))
            {
                button_Add.Enabled = true;
                return;
            }
            button_Add.Enabled = false;
        }

        /// <summary>
        /// Enabled for any selection; a multi-row selection is rejected inside button_Modify_Click
        /// instead.
        /// </summary>
        private void ManageDisplayModifyButton()
        {
            if (GridView_StringSubstitution.SelectedRows.Count == 0)
            {
                button_Modify.Enabled = false;
                return;
            }
            button_Modify.Enabled = true;
        }

        /// <summary>
        /// Both arrows are off with fewer than two rows. Down is off whenever the last row is in
        /// the selection, and up whenever the first row is. With three rows and rows 0 and 1
        /// selected, up is disabled and down is enabled.
        /// </summary>
        private void ManageDisplayUpDownButton()
        {
            // Check the number of rows char ignore
            if (GridView_StringSubstitution.Rows.Count < 2)
            {
                button_MoveDown.Enabled = false;
                button_MoveUp.Enabled = false;
                return;
            }

            // Check if last line selected
            if (IsSelectedRowsFromSubStringsTable(GridView_StringSubstitution.Rows.Count - 1))
            {
                button_MoveDown.Enabled = false;
            }
            else
            {
                button_MoveDown.Enabled = true;
            }

            // Check if first line selected
            if (IsSelectedRowsFromSubStringsTable(0))
            {
                button_MoveUp.Enabled = false;
            }
            else
            {
                button_MoveUp.Enabled = true;
            }
        }

        /// <summary>
        /// Linear scan of the current selection for a row with the given index.
        /// </summary>
        private bool IsSelectedRowsFromSubStringsTable(int Row)
        {
            bool returnVal = false;
            for (int i = 0; i < GridView_StringSubstitution.SelectedRows.Count; i++)
            {
                if (GridView_StringSubstitution.SelectedRows[i].Index == Row)
                {
                    returnVal = true;
                    break;
                }
            }
            return returnVal;
        }

        /// <summary>
        /// Source types other than the two handled here leave the list and preview untouched.
        /// </summary>
        private void GetFieldListBeforeImport(DatabaseProperties databaseProperties, List<List<string>> previewTable, bool sourceAsChanged, bool reuseColumnsName)
        {
            // Launch the load sql or text
            switch (_sourceType)
            {
                case eDatabaseType.RelationalDBServer:
                    {
                        GetFieldListBeforeImportForRelationalDatabase(databaseProperties, previewTable);
                        break;
                    }
                case eDatabaseType.TextFile:
                    {
                        GetFieldListBeforeImportForTextfile(sourceAsChanged, reuseColumnsName);
                        break;
                    }
            }
        }
        /// <summary>
        /// A supplied preview table takes precedence, and all its columns are marked checked.
        /// Otherwise the server is queried, and the mask comes from the stored ColumnInformation
        /// when all its parts exist. A missing properties object or a failed query returns
        /// silently, leaving the list and preview as they were. The first row always provides the
        /// column names.
        /// </summary>
        private void GetFieldListBeforeImportForRelationalDatabase(DatabaseProperties databaseProperties, List<List<string>> previewTable)
        {
            List<List<string>> rows;
            List<string> columnsName = null;
            List<bool> columnsMask = null;

            if (previewTable != null)
            {
                rows = previewTable;
            }
            else
            {
                if (databaseProperties == null)
                {
                    return;
                }

                try
                {
                    rows = _serverConfiguration.GetPreviewFromRelationalDatabase(databaseProperties.RelationalDatabaseSettings);
                }
                catch
                {
                    return;
                }

                if ((databaseProperties.ColumnInformation != null) && (databaseProperties.ColumnInformation.ColumnTitle != null) &&
                    (databaseProperties.ColumnInformation.ColumnMask != null))
                {
                    columnsMask = databaseProperties.ColumnInformation.ColumnMask;
                }
            }

            // Fill the custom datagrid GUI
            if (rows.Count > 0)
            {
                // For a queried table whose stored mask length differs from this header,
                // FillColumnsToUse empties the list.
                columnsName = rows[0];
                if (previewTable != null)
                {
                    columnsMask = new List<bool>();
                    for (int i = 0; i < columnsName.Count; i++)
                    {
                        columnsMask.Add(true);
                    }
                }
            }

            // The preview is filled with the first row treated as captions, since for relational
            // sources rows[0] holds the names.
            FillColumnsToUse(ref columnsName, ref columnsMask);
            Utilities.FillPreviewRecordsTable(ref columnsName, ref columnsMask, ref rows, ref gridTableRecordsPreview, true);
        }
        /// <summary>
        /// Builds properties from the current controls, so delimiters just typed take effect in the
        /// preview, then reads the first lines from the server. Existing names are kept when the
        /// list length equals the first row's column count and either the user agrees to a source
        /// change or a reload asked to reuse them. Otherwise the list is rebuilt with all columns
        /// checked, so a delimiter edit on a 3-column file resets custom names.
        /// </summary>
        private void GetFieldListBeforeImportForTextfile(bool sourceAsChanged, bool reuseColumnsName)
        {
            int lengthxC = listView_ColumnsToUse.Items.Count;
            DatabaseProperties properties = GeneratePropertiesFromGUI();
            string databaseName = properties.DatabaseName;
            List<List<string>> firstLines = null;
            List<string> columnsName = null;
            List<bool> columnsMask = new List<bool>();

            DialogResult dialogResult = DialogResult.No;

            // Nothing is loaded, not even an empty preview, until a ready, non-empty source
            // exists.
            if (!_sourceFileIsReady || String.IsNullOrEmpty(properties.DatabaseSource))
            {
                return;
            }

            firstLines = _serverConfiguration.GetFirstLines(databaseName, 20, properties);
            if ((firstLines != null) && (firstLines.Count > 0))
            {
                if ((lengthxC > 0) && (lengthxC == firstLines[0].Count))
                {
                    if (sourceAsChanged && !reuseColumnsName)
                    {
                        dialogResult = MessageBox.Show(MainAdministrationDialog_lng.AskForKeepingColumnsName, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                    }
                }

                // The second condition is the silent path used when settings are reloaded: names
                // are reused without asking, provided the counts match.
                if (dialogResult == DialogResult.Yes || (reuseColumnsName && !sourceAsChanged && lengthxC == firstLines[0].Count))
                {
                    columnsName = new List<string>();
                    for (int i = 0; i < lengthxC; i++)
                    {
                        columnsName.Add(listView_ColumnsToUse.Items[i].Text);
                        columnsMask.Add(listView_ColumnsToUse.Items[i].Checked);
                    }

                }
                else
                {
                    listView_ColumnsToUse.Items.Clear();

                    if (properties.FirstLineContainsCaption)
                    {
                        columnsName = firstLines[0];
                    }
                    else
                    {
                        columnsName = new List<string>();
                        columnsMask = new List<bool>();

                        for (int i = 0; i < firstLines[0].Count; i++)
                        {
                            // Without a caption line, names are the Field resource text followed
                            // by the index starting at 0, one for each column of the first line.
                            columnsName.Add(MainAdministrationDialog_lng.Field + i);
                        }
                    }

                    for (int i = 0; i < columnsName.Count; i++)
                    {
                        columnsMask.Add(true);
                    }

                    FillColumnsToUse(ref columnsName, ref columnsMask);
                }
            }

            // This runs even when no lines came back, in which case columnsName is null and the
            // mask empty, and FillPreviewRecordsTable receives them as they are.
            Utilities.FillPreviewRecordsTable(ref columnsName, ref columnsMask, ref firstLines, ref gridTableRecordsPreview, properties.FirstLineContainsCaption);
        }

        /// <summary>
        /// For relational sources the field delimiter is forced to Tab alone and its editors
        /// disabled; the subfield text, Space option and ignore settings stay editable. Clearing
        /// the text raises TextChanged, whose reload returns early in relational mode when given no
        /// table.
        /// </summary>
        private void DisableControlsForSql()
        {
            checkBox_FirstLineIsCaption.Enabled = false;

            textBox_FieldDelim.Enabled = false;
            label_FieldDelim.Enabled = false;
            checkBox_FieldDelim_Tab.Enabled = false;
            checkBox_SubFieldDelim_Tab.Enabled = false;
            textBox_FieldDelim.Text = string.Empty;
            checkBox_FieldDelim_Tab.Checked = true;
        }

        /// <summary>
        /// Both lists must be non-empty and of equal length, otherwise the list is emptied; for
        /// example, three names with a two-item mask give an empty list.
        /// </summary>
        private void FillColumnsToUse(ref List<string> ColumnsName, ref List<bool> ColumnsMask)
        {
            if ((ColumnsName == null) || (ColumnsName.Count == 0) ||
                (ColumnsMask == null) || (ColumnsMask.Count == 0) ||
                ColumnsMask.Count != ColumnsName.Count)
            {
                listView_ColumnsToUse.Items.Clear();
                return;
            }

            listView_ColumnsToUse.Items.Clear();
            for (int i = 0; i < ColumnsName.Count; i++)
            {
                listView_ColumnsToUse.Items.Add(ColumnsName[i]);        // Fill the list
                listView_ColumnsToUse.Items[i].Checked = ColumnsMask[i];
            }
            listView_ColumnsToUse.Refresh();
        }

        /// <summary>
        /// An empty search text is rejected, but only a null replacement is, so "" is an accepted
        /// replacement. Identical texts are rejected by an exact, case-sensitive comparison. The
        /// messages use the grid's column header texts as field names.
        /// </summary>
        private bool AreInputDataValids(string SearchText, string ReplaceText)
        {
            if (String.IsNullOrEmpty(SearchText))
            {
                string searchTextColumnTitle = GridView_StringSubstitution.Columns["SearchText"].HeaderText;

                MessageBox.Show(String.Format(MainAdministrationDialog_lng.EmptyInformation, searchTextColumnTitle), MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return false;
            }

            if (ReplaceText == null)
            {
                string replaceTextColumnTitle = GridView_StringSubstitution.Columns["ReplaceText"].HeaderText;

                MessageBox.Show(String.Format(MainAdministrationDialog_lng.EmptyInformation, replaceTextColumnTitle), MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return false;
            }

            if (ReplaceText.Equals(SearchText))
            {
                MessageBox.Show(MainAdministrationDialog_lng.IdenticalSubstitutionStringsText, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return false;
            }

            return true;
        }

        /// <summary>
        /// Comparison for List.Sort that orders larger values first, so [1,4,2] becomes [4,2,1].
        /// </summary>
        private static int SortDecreasingOrder(int val1, int val2)
        {
            if (val1 == val2)
            {
                return 0;
            }
            if (val1 > val2)
            {
                return -1;
            }

            return 1;
        }

        /// <summary>
        /// Inverse of ReloadDatabaseSettingsAtStart: checkbox choices are appended after the typed
        /// text. A subfield box "," with Tab and Space checked yields "," then TAB then SPACE.
        /// Columns and substitution pairs are added to lists that DatabaseProperties must already
        /// provide. RelationalDatabaseSettings is left null for the caller to fill.
        /// </summary>
        internal DatabaseProperties GeneratePropertiesFromGUI()
        {
            DatabaseProperties properties = new DatabaseProperties();

            // Save passed information
            properties.DatabaseName = _databaseName;
            // For relational sources this holds the connection's DatabaseSource, set by
            // SqlSourceChanged or ReloadDatabaseSettingsAtStart.
            properties.DatabaseSource = _sourceFile;
            properties.UseUploadedFile = _useUploadFile;
            properties.DatabaseType = _sourceType;

            // Save set information
            properties.IgnoreCharacters = textBox_CharIgnore.Text;

            // Tab is appended after the typed characters, matching the Contains check that
            // ReloadDatabaseSettingsAtStart uses to restore the checkbox.
            properties.FieldDelimiter = textBox_FieldDelim.Text;
            if (checkBox_FieldDelim_Tab.Checked)
            {
                properties.FieldDelimiter += Constants.TAB;
            }

            properties.SubfieldDelimiter = textBox_SubfieldDelim.Text;
            if (checkBox_SubFieldDelim_Tab.Checked)
            {
                properties.SubfieldDelimiter += Constants.TAB;
            }

            if (checkBox_SubfieldDelim_Space.Checked)
            {
                properties.SubfieldDelimiter += Constants.SPACE;
            }

            if (checkBox_IgnoreCharSpace.Checked)
            {
                properties.IgnoreCharacters += Constants.SPACE;
            }

            properties.IgnoreCase = checkBox_IgnoreCase.Checked;

            properties.FirstLineContainsCaption = checkBox_FirstLineIsCaption.Checked;
            properties.DatabaseIsActive = checkBox_DBActiveAtStart.Checked;

            if (listView_ColumnsToUse.Items.Count > 0)
            {
                for (int i = 0; i < listView_ColumnsToUse.Items.Count; i++)
                {
                    properties.ColumnInformation.ColumnMask.Add(listView_ColumnsToUse.Items[i].Checked);
                    properties.ColumnInformation.ColumnTitle.Add(listView_ColumnsToUse.Items[i].Text);
                }
            }

            for (int i = 0; i < GridView_StringSubstitution.RowCount; i++)
            {
                string searchText = GridView_StringSubstitution.Rows[i].Cells["SearchText"].Value.ToString();
                string replaceText = GridView_StringSubstitution.Rows[i].Cells["ReplaceText"].Value.ToString();
                properties.SubstitutionPairs.Add(new SubstitutionPair(searchText, replaceText));
            }

            properties.RelationalDatabaseSettings = null;

            return properties;
        }

        /// <summary>
        /// The caller receives a new object built by the LoginCredentials constructor from the
        /// stored credentials.
        /// </summary>
        internal void GetLoginCredentialsInformation(out LoginCredentials oLoginCredentials)
        {
            oLoginCredentials = new LoginCredentials(_loginCredentials);
        }

        /// <summary>
        /// Returns the column list's texts and checked states as two parallel lists, where the same
        /// index refers to the same item.
        /// </summary>
        internal void GetDBsAndSelection(out List<string> listDBs, out List<bool> listDBsSelection)
        {
            listDBs = new List<string>();
            listDBsSelection = new List<bool>();

            for (int i = 0; i < listView_ColumnsToUse.Items.Count; i++)
            {
                listDBs.Add(listView_ColumnsToUse.Items[i].Text);
                listDBsSelection.Add(listView_ColumnsToUse.Items[i].Checked);
            }
        }

        /// <summary>
        /// Help failures are reported in a message box instead of escaping the key handler.
        /// </summary>
        private void OpenHelp()
        {
            try
            {
                HelpAccessor.ShowWebHelp(7010, this.Text);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Passes true when at least one list item is checked and false when none are.
        /// </summary>
        internal void CheckIfDataForImportAreSelected()
        {
            bool noColumnsSelected = (listView_ColumnsToUse.CheckedItems.Count <= 0);
            RaiseColumnsSelectionChangeddEvent(!noColumnsSelected);
        }

        /// <summary>
        /// Renaming permission and its two visual hints are always switched together.
        /// </summary>
        internal void SetColumnsRenamingAuthorization(bool bAuthorize)
        {
            listView_ColumnsToUse.LabelEdit = bAuthorize;
            pictureBox1.Visible = bAuthorize;
            textBox_ReminderDoubleClickCols.Visible = bAuthorize;
        }

        #endregion

        /// <summary>
        /// Attached to CheckedChanged, so it also runs on programmatic changes unless events are
        /// switched off, as they are during ReloadDatabaseSettingsAtStart.
        /// </summary>
        private void checkBox_IgnoreCase_CheckedChanged(object sender, EventArgs e)
        {
            if (_eventsAllowed)
            {
                try
                {
                    GetFieldListBeforeImport(null, null, false, false);
                }
                catch (Exception ex)
                {
                    MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
        }
    }
}
