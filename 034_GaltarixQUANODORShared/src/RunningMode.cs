namespace Galtarix.QUANODOR.Global
{
    /// <summary>
    /// How the search service runs: as a normal server, or restricted to a single node.
    /// </summary>
    public enum RunningMode
    {
        NormalMode = 1,
        SingleNodeMode = 2
    }

    /// <summary>
    /// Converts {string &lt;--&gt; RunningMode} for the configuration file.
    /// </summary>
    public static class Converter
    {
        public static RunningMode StringToRunningMode(string runningModeAsString)
        {
            RunningMode runningMode;
            if (System.Enum.TryParse(runningModeAsString, true, out runningMode) && System.Enum.IsDefined(typeof(RunningMode), runningMode))
            {
                return runningMode;
            }
            throw new System.Exception(string.Format(Galtarix.QUANODOR.Shared.Shared_lng.FailToConvert, runningModeAsString, "RunningMode", Galtarix.QUANODOR.Shared.Shared_lng.UnexpectedValue));
        }

        public static string RunningModeToString(RunningMode runningMode)
        {
            return runningMode.ToString();
        }
    }
}
