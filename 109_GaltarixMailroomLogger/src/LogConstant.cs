namespace Galtarix.Mailroom.Logger
{
    /// <summary>
    /// Constants used for logging
    /// </summary>
    public class LogConstant
    {
        /// <summary>Starting of a function</summary>
        public const string START = "START ";

        /// <summary>Ending of a function</summary>
        public const string END = "END   ";
    }
}
