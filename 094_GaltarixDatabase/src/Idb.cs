using System;
using System.Collections.Generic;
using System.Data;

namespace Galtarix.Database
{
    /// <summary>
    /// Signature for handlers of a help request. HelpCalledEventArgs carries the request details.
    /// </summary>
    public delegate void HelpCalledEeventHandler(object sender, HelpCalledEventArgs e);

    /// <summary>
    /// The members have the implicit values 0, 1 and 2. Reordering them changes any value that was
    /// stored or compared as an integer.
    /// </summary>
    public enum CnTyp
    {
        eCTSQL,
        eCTODBC,
        eCTORACLE,
        // The same three values under the names that DBGeneral and the wizard use.
        eCTMSSQL = eCTSQL,
        MSSQLServer = eCTSQL,
        ODBC = eCTODBC,
        Oracle = eCTORACLE
    }

    /// <summary>
    /// Sign-in kind of a parsed connection string: 0 for Windows (integrated) security, 1 for a
    /// database login, as MSsql.ParseConnStr and the wizard's server page count them.
    /// </summary>
    public enum authTyp
    {
        eWinAuth,
        eSQLAuth
    }

    /// <summary>
    /// Common contract for each data-source kind, so the wizard can test, browse and preview
    /// without knowing the provider.
    /// </summary>
    interface Idb
    {
        bool checkConnection();
        bool checkTableName();
        int initTablesViews();
        /// <summary>
        /// The name is returned through the ref parameter rather than as a return value. The count
        /// returned by initTablesViews sets the row range.
        /// </summary>
        void getTablesViews(int row, ref string name);
        DataTable getQueryData(int maxRecords);

        CnTyp ConnectionType { get; }
        string ConnectionString { get; set; }
        string TableName { get; set; }

        /// <summary>
        /// Splits a connection string into the values passed by ref and reports success through the
        /// bool return.
        /// </summary>
        bool ParseConnStr(String connectionstring,
                            ref String servername,
                            ref String catalog,
                            ref Int32 authtype,
                            ref String username,
                            ref String password);

        string BuildConnStr(string ServerName,
                            string CatalogName,
                            string UserName,
                            string Password);

        /// <summary>
        /// Reads the password part of a connection string.
        /// </summary>
        string GetPwdFormCnString(string cnString);

        bool IsCnStringValid(string cnString);

        /// <summary>
        /// Masks the password so the string can be shown to the user.
        /// </summary>
        string HidePwdInCnString(string cnString);

        string ReplacePwdInCnString(string cnString, string newPwd);
        List<string> GetDatabaseCatalog(String cnString);

        /// <summary>
        /// Reports the text of the most recent failure, since the check methods only return a bool.
        /// </summary>
        string GetLastError();

        bool RefreshConnection();
    }
}
