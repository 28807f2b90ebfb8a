namespace Galtarix.Mailroom.NewSamples
{
    /// <summary>
    /// What online learning did with a document: took it as a sample or trained with it (Ok), or left it (Ignore).
    /// </summary>
    public enum ProcessResult
    {
        Ok,
        Ignore
    }
}
