/*
 * Names database connection kinds 0 to 3. OleDb has no primary member, and CscSQLCNTypeDB2 shares
 * ODBC's value 1, so the two cannot be told apart.
 */
namespace Galtarix.Cascade.Project
{
    public enum CscSQLCNType
    {
        CscMSSQL,
        CscODBC,
        CscOracle,
        // Further names that callers use.
        cnSQL = CscMSSQL,
        CscSQLCNTypeMSSQL = CscMSSQL,
        Odbc = CscODBC,
        CscSQLCNTypeODBC = CscODBC,
        CscSQLCNTypeOracle = CscOracle,
        csdbOracle = CscOracle,
        SQLORACLE = CscOracle,
        OleDb = 3,
        CscSQLCNTypeDB2 = CscODBC
    }
}
