// Stand-in for the maker's authorization framework (namespace Galtarix.Transformation), which hands the engine the
// authentication token that unlocks a protected (encrypted) document when it is loaded or saved. There is no
// authorization service here: no token is given, so the engine keeps a protected document locked.
namespace Galtarix.Transformation
{
    using Galtarix.Cascade.XDoc;

    public static class UnlockEncryptionKey
    {
        /// <summary>Asks the authorization framework for the token of a protected document; none is granted here.</summary>
        public static void AuthorizeAndUnlock(ref CscDecryptionToken cscDecryptionToken)
        {
        }
    }
}
