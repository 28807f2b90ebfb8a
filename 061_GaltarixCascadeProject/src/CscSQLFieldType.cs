namespace Galtarix.Cascade.Project
{
    public enum CscSQLFieldType
    {
        /// <summary>
        /// Unknown is -1, so it is never confused with String at 0.
        /// </summary>
        CscSQLBool = 2,
        CscSQLDate = 1,
        CscSQLNumeric = 3,
        CscSQLString = 0,
        CscSQLUnkown = -1
    }
}
