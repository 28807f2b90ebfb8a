namespace Galtarix.QUANODOR.Shared
{
    /// <summary>
    /// Warnings and errors logged through a ServerLogging since its last reset.
    /// </summary>
    public class CounterReport
    {
        public int WarningCounter { get; set; }

        public int ErrorCounter { get; set; }
    }
}
