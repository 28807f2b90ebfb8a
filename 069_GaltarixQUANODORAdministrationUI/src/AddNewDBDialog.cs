using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Galtarix.QUANODOR.AdministrationUI
{
    public partial class AddNewDBDialog : Form
    {
        /// <summary>
        /// Lists databases already used
        /// </summary>
        private List<string> m_ListDBs;

        /// <summary>
        /// Default database type applied when the GUI information is reset.
        /// </summary>
        internal static eDatabaseType DefaultTypeValue = eDatabaseType.TextFile;

        /// <summary>
        /// Gets database name.
        /// </summary>
        public string DatabaseName { get; private set; }

        /// <summary>
        /// Gets database type.
        /// </summary>
        public eDatabaseType DatabaseType { get; private set; }

        /// <summary>
        /// CTOR.
        /// </summary>
        /// <param name="oListDBs"></param>
        public AddNewDBDialog(List<string> oListDBs)
        {
            InitializeComponent();

            // This must run before the list is stored below, because it sets m_ListDBs to null.
            ResetGUIInformation();

            m_ListDBs = oListDBs;
            // The oListDBs argument must not be null. Entries are lowercased in place, so the name
            // checks that compare against ToLower() values ignore case.
            for(int i=0; i<m_ListDBs.Count; i++)
	        {
                m_ListDBs[i] = m_ListDBs[i].ToLower();
	        }

            // This must come after the lowercasing, because ComputeNextDefaultDBName compares
            // lowercased names.
            textBox_DBName.Text = ComputeNextDefaultDBName();

            radioButton_Textfile.Checked = true;

            textBox_DBName.Focus();
        }

        /// <summary>
        /// Handles the OK button clicked event.
        /// </summary>
        /// <param name="sender"> unused </param>
        /// <param name="e">unused </param>
        private void button_Ok_Click(object sender, EventArgs e)
        {
            DatabaseName = textBox_DBName.Text;

            // This rejects an empty name and any name with leading or trailing white space.
            // DatabaseName has already been set, even when the check fails.
            if (String.IsNullOrEmpty(DatabaseName) || DatabaseName!=DatabaseName.Trim())
            {
                MessageBox.Show(MainAdministrationDialog_lng.ErrorInvalidDatabaseName, MainAdministrationDialog_lng.QUANODOR_Administration,
                    MessageBoxButtons.OK, MessageBoxIcon.Error);

                textBox_DBName.Focus();
                return;
            }

            if (radioButton_Textfile.Checked)
                DatabaseType = eDatabaseType.TextFile;
            else if (radioButton_RelationalDBServer.Checked)
                DatabaseType = eDatabaseType.RelationalDBServer;
            else
            {
                MessageBox.Show(MainAdministrationDialog_lng.ValidDatabaseType, MainAdministrationDialog_lng.QUANODOR_Administration,
                    MessageBoxButtons.OK, MessageBoxIcon.Error);

                radioButton_Textfile.Focus();
                return;
            }

            // Because both sides are lowercased, "Base" and "base" count as the same name.
            if (m_ListDBs.Contains(DatabaseName.ToLower()))
            {
                MessageBox.Show(String.Format(MainAdministrationDialog_lng.ErrorDBNameAlreadyUsed, DatabaseName), 
                    MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                textBox_DBName.Focus();
                return;
            }

            // The result is set to OK only after the name, type and uniqueness checks have all
            // passed.
            DialogResult = DialogResult.OK;
            Close();
        }

        /// <summary>
        /// Handles the Cancel button clicked event.
        /// </summary>
        /// <param name="sender"> unused </param>
        /// <param name="e"> unused </param>
        private void button_Cancel_Click(object sender, EventArgs e)
        {
            ResetGUIInformation();

            DialogResult = DialogResult.Cancel;
            Close();
        }

        /// <summary>
        /// Handles the Mouse click event on the Radio Button "Textfile".
        /// </summary>
        /// <param name="sender"> unused </param>
        /// <param name="e"> unused </param>
        private void radioButton_Textfile_MouseClick(object sender, MouseEventArgs e)
        {
            // This keeps the two radio buttons mutually exclusive.
            radioButton_Textfile.Checked = true;
            radioButton_RelationalDBServer.Checked = false;
        }

        /// <summary>
        /// Handles the Mouse click event on the Radio Button "Relational Database Server".
        /// </summary>
        /// <param name="sender"> unused </param>
        /// <param name="e"> unused </param>
        private void radioButton_RelationalDBServer_MouseClick(object sender, EventArgs e)
        {
            radioButton_Textfile.Checked = false;
            radioButton_RelationalDBServer.Checked = true;
        }

        /// <summary>
        /// Resets the gui informations.
        /// </summary>
        private void ResetGUIInformation()
        {
            DatabaseType = DefaultTypeValue;
            DatabaseName = "";
            m_ListDBs = null;
        }

        /// <summary>
        /// Returns a default database name.
        /// </summary>
        /// <returns> returns a database name. </returns>
        private string ComputeNextDefaultDBName()
        {
            bool bValid = false;

            string str = MainAdministrationDialog_lng.DefaultDatabaseName;
            int nCpt = 1;

            // This tries the default name first, then the default name with 1, 2, and so on
            // appended. For example, if the default name and the default name with 1 are both
            // taken, it returns the default name with 2. The loop ends because the list is finite.
            while (!bValid)
            {
                if (m_ListDBs.Contains(str.ToLower()))
                    str = MainAdministrationDialog_lng.DefaultDatabaseName + nCpt;
                else
                    bValid = true;

                nCpt++;
            }

            return str;
        }
    }
}
