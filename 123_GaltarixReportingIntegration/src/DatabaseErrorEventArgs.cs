namespace Galtarix.Reporting.Integration
{
    /// <summary>
    /// Constructing an instance writes the error log, so each one created adds one log entry.
    /// </summary>
    public class DatabaseErrorEventArgs
    {
        // context string, may be null
        private string _context = "";

        // the SQL statement that failed, may be null
        private string _sqlStatement = "";

        // the db error text
        private string _errorText = "";

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="context">The caller of the failed function</param>
        /// <param name="sql">The SQL statement that failed</param>
        /// <param name="errortext">The db error text</param>
        internal DatabaseErrorEventArgs ( string context, string sql, string errortext )
        {
            // Unlike AdminParameter, nulls are stored as given, so Context, SqlStatement and
            // ErrorText can return null.
            _context = context;
            _sqlStatement = sql;
            _errorText = errortext;
            // string.Format renders a null argument as empty text, so a missing statement logs as
            // "statement ''".
            Reporting.Logger.LogError(GetType(), string.Format("{0}: statement '{1}', error '{2}'", context, sql, errortext));
        }

        /// <summary>
        /// The caller of the failed function
        /// </summary>
        public string Context { get { return _context; } }

        /// <summary>
        /// The SQL statement that failed
        /// </summary>
        public string SqlStatement { get { return _sqlStatement; } }

        /// <summary>
        ///  The db error text
        /// </summary>
        public string ErrorText { get { return _errorText; } }
    }
}
