// Stand-in for the maker's NLP interface library Galtarix.NLP.Interface (not in this tree), written from its callers
// (008, 021, 114): the NLP engine contract, its results, the NLP server's requests and responses, and its logger.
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
