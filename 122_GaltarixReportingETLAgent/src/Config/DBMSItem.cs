namespace Galtarix.Reporting.ETLAgent.Config
{
    /// <summary>
    /// The database systems a staging or warehouse database can be on; DBProviderFactory reads
    /// type 2 as Oracle and any other as SQL Server.
    /// </summary>
    internal class DBMSItem
    {
        public enum DBMSType
        {
            SqlServer = 1,
            Oracle = 2
        }
    }
}
