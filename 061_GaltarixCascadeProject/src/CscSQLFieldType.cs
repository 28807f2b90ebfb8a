/*
 * Lists SQL field kinds as String 0, Date 1, Bool 2 and Numeric 3, with the unknown kind at -1.
 * The aliases below reuse those same values.
 */
namespace Galtarix.Cascade.Project
{
    public enum CscSQLFieldType
    {
        CscSQLBool = 2,
        CscSQLDate = 1,
        CscSQLNumeric = 3,
        CscSQLString = 0,
        CscSQLUnkown = -1,
        // Further names that callers use.
        kCscSFT_String = CscSQLString,
        kCscSFT_DateTime = CscSQLDate,
        kCscSFT_BooleanAsInt = CscSQLBool,
        kCscSFT_Double = CscSQLNumeric,
        SQL_DateTime = CscSQLDate,
        SQL_Boolean = CscSQLBool,
        SQL_Numeric = CscSQLNumeric
    }
}
