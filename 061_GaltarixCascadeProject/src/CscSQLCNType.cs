namespace Galtarix.Cascade.Project
{
    public enum CscSQLCNType
    {
        /// <summary>
        /// Implicit values 0, 1, 2 follow declaration order; inserting a member shifts the later
        /// ones.
        /// </summary>
        CscMSSQL,
        CscODBC,
        CscOracle
    }
}
