namespace Galtarix.Mailroom.NewSamples.Neptune
{
    /// <summary>
    /// A line item matching locator that learns unassisted: its class and place in the class, its learning
    /// folder, cache sizes and the document counts that decide when its model is rebuilt.
    /// </summary>
    class NeptuneProcessingInfo
    {
        public int ClassID { get; set; }

        public int LocatorIndex { get; set; }

        public int CacheSize { get; set; }

        public int CacheStepSize { get; set; }

        public string NeptuneBasePath { get; set; }

        public int InitialNeptuneFileCount { get; set; }

        public int MaxPermanentDocCount { get; set; }

        public bool StopTrainingOnMaxDocCount { get; set; }

        public int CurrentPermantDocCount { get; set; }
    }

    /// <summary>
    /// A learning file that a document left for a line item matching locator.
    /// </summary>
    class NeptuneArchiveFile
    {
        public string Filename { get; set; }

        public NeptuneProcessingInfo NeptuneProcessingInfo { get; set; }
    }

    /// <summary>
    /// How a locator's model is rebuilt: not at all, from the next steps of new files, or from the whole cache.
    /// </summary>
    enum NeptuneTrainingAction
    {
        None,
        Incremental,
        Permanent
    }
}
