namespace Galtarix.NLP.Interface
{
    public interface IEngineFactory
    {
        /// <summary>
        /// Creates an engine for a language (such as "en"), with the user data under customUserPath.
        /// </summary>
        IEngine Create(string customUserPath, string language);
    }
}
