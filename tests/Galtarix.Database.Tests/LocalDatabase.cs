using Xunit;

namespace Galtarix.Database.Tests
{
    /// <summary>
    /// The PostgreSQL database that .ci/run starts on this machine, reached through the unixODBC
    /// system data source GaltarixTest.
    /// </summary>
    internal static class LocalDatabase
    {
        public const string Dsn = "GaltarixTest";
        public const string User = "galtarix";
        public const string Password = "galtarix";
        public const string ConnectionString = "DSN=" + Dsn + ";Uid=" + User + ";Pwd=" + Password;
    }
}
