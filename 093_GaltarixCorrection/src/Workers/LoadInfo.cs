namespace Galtarix.Correction.Workers
{
    /// <summary>How far the document loader is: the documents to load and those loaded.</summary>
    public class LoadInfo
    {
        public LoadInfo(int total)
        {
            Total = total;
        }

        public int Total { get; set; }

        public int Loaded { get; set; }

        /// <summary>The loaded share in whole percent; nothing to load counts as all loaded.</summary>
        public int PercentLoaded
        {
            get { return Total <= 0 ? 100 : Loaded * 100 / Total; }
        }
    }

    /// <summary>A progress mark of the loader: it fires once, when the loaded share reaches its percentage.</summary>
    public class Alarm
    {
        public Alarm(int percent)
        {
            Percent = percent;
        }

        public int Percent { get; set; }

        public bool Fired { get; set; }
    }

    /// <summary>What the loader's events report: the share loaded.</summary>
    public class AlarmInfo : System.EventArgs
    {
        public AlarmInfo(int percent)
        {
            Percent = percent;
        }

        public int Percent { get; private set; }
    }

    /// <summary>How many threads load the documents.</summary>
    public enum eLoadThreading
    {
        SingleThread,
        NotThreaded,
        ProcessorCount,
        HalfProcessors,
        Custom
    }
}
