namespace Galtarix.TransConf.Repository.Interface
{
    /// <summary>
    /// A project can either be saved or released, but discarded or unreleased
    /// projects just get deleted without a trace (no way to undiscard them
    /// without connecting to the old version).
    /// </summary>
    public enum ProjectStatus
    {
        /// <summary>
        /// Numbers are explicit so that stored values stay stable.
        /// </summary>
        Saved = 0,
        Released = 1,
        UnderDevelopment = Saved,
    }
}
