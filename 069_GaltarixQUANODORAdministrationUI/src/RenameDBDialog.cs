/*
 * Renames a database on the server through a config proxy that stays open from construction until
 * the form closes. The constructor fills both name boxes with the current name. If the database is
 * reported as active, it shows the error, sets Abort and closes; a timeout is passed on to the
 * caller after the proxy is closed. OK or Enter validates the new name and treats an unchanged
 * name as Cancel. Otherwise it renames through the proxy and closes with OK, exposing the new name
 * in DatabaseName.
 */
using System;
using System.Windows.Forms;

namespace Galtarix.QUANODOR.AdministrationUI
{
	public partial class RenameDBDialog : Form
    {
        // test helper

        internal bool m_ExitBecauseOfBadLoginCredential
        {
            get;
            private set;
        }

        internal bool m_LoginCredentialsChanged
        {
            get;
            set;
        }

        #region Variables

        private LoginCredentials m_LoginCredentials;

        /// <summary>
        /// Opened in the constructor and closed in FormClosing or when construction fails;
        /// RenameDatabase goes through it.
        /// </summary>
        private Galtarix.QUANODOR.ConfigInterface.QUANODORConfigProxy m_configProxy = null;

        #endregion Variables


        /// <summary>
        /// Holds the new name after OK and is empty after the Cancel button; on other exits it
        /// holds the text from the last validation attempt.
        /// </summary>
        public String DatabaseName
        {
            get;
            private set;
        }


        public RenameDBDialog(String DBName, LoginCredentials credentials)
        {
            InitializeComponent();

            m_LoginCredentials = new LoginCredentials(credentials);

            m_configProxy = null;
            m_ExitBecauseOfBadLoginCredential = false;
            m_LoginCredentialsChanged = false;

            DatabaseName = String.Empty;

            textBox_OldDBName.Text = DBName;
            textBox_NewDBName.Text = DBName;

            try
            {
                m_configProxy = Galtarix.QUANODOR.ConfigInterface.ConnectionHelper.Connect(credentials.ServerName, credentials.InstanceName, credentials.ServerPort, credentials.IsSingleSignOn, credentials.Domain, credentials.Username, credentials.GetPassword(), true);
                Boolean active = false;

                // A true result is turned into an exception so that the general catch below shows
                // it and aborts the dialog.
                if (Utilities.GetDatabaseIsActive(m_configProxy, DBName, out active))
                {
                    throw new Exception(String.Format(MainAdministrationDialog_lng.CanNotRenameActiveDB,DBName));
                }
            }
            catch (ExceptionTimeOut)
            {
                // Timeouts are not shown here; the proxy is closed and the exception leaves the
                // constructor.
                CloseQuanodorConnection();
                throw;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message,
                                        MainAdministrationDialog_lng.QUANODOR_Administration,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Error);
                this.DialogResult = DialogResult.Abort;
                CloseQuanodorConnection();
                this.Close();
            }
        }

        private void CloseQuanodorConnection()
        {
            if (m_configProxy != null)
            {
                m_configProxy.CloseProxy();
            }
        }



        private void button_Ok_Click(Object sender, EventArgs e)
        {
            CheckApplyModificationAndExit();
        }

        private void textBox_NewDBName_KeyPress(Object sender, KeyPressEventArgs e)
        {
            if (e.KeyChar == (char)Keys.Return)
            {
                CheckApplyModificationAndExit();
            }
        }

        private void button_Cancel_Click(Object sender, EventArgs e)
        {
            DatabaseName = String.Empty;
            DialogResult = DialogResult.Cancel;
            Close();
        }

        /// <summary>
        /// Rejects empty names and names with leading or trailing whitespace, such as "db1 ", and
        /// keeps the dialog open. An unchanged name closes with Cancel without calling the server.
        /// Any rename failure other than a timeout is shown, and the dialog stays open for another
        /// try.
        /// </summary>
        private void CheckApplyModificationAndExit()
        {
            DatabaseName = textBox_NewDBName.Text;
            if (String.IsNullOrEmpty(DatabaseName) ||
                DatabaseName != DatabaseName.Trim())
            {
                MessageBox.Show(MainAdministrationDialog_lng.ErrorInvalidDatabaseName,
                                MainAdministrationDialog_lng.QUANODOR_Administration,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error);
                textBox_NewDBName.Focus();
                return;
            }
            if (DatabaseName.Equals(textBox_OldDBName.Text))
            {
                DialogResult = DialogResult.Cancel;
                Close();
                return;
            }
            try
            {
                RenameDatabase(textBox_OldDBName.Text, textBox_NewDBName.Text);
                DialogResult = DialogResult.OK;
                Close();
            }
            catch (ExceptionTimeOut)
            {
                throw;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message,
                        MainAdministrationDialog_lng.QUANODOR_Administration,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Error);
                textBox_NewDBName.Focus();
            }
        }

        #region Internal Methods

        private void RenameDatabase(String PreviousDBName, String NewDBName)
        {
            m_configProxy.RenameDatabase(PreviousDBName, NewDBName);
        }

        #endregion Private Methods

        /// <summary>
        /// Releases the proxy however the form is closed, including Cancel, OK and abort.
        /// </summary>
        private void RenameDBDialog_FormClosing(Object sender, FormClosingEventArgs e)
        {
            CloseQuanodorConnection();
        }
    }
}
