// Stand-in for the maker's authorization framework (not in this tree), in the namespace where its callers look for it:
// before the engine decrypts a protected document, the framework authorizes the user and hands the decryption token
// its authentication. No authorization service is here, so the stand-in authorizes no one: the token stays without
// authentication, and the engine does not decrypt the document.
namespace Galtarix.Transformation
{
    using Galtarix.Cascade.XDoc;

    public static class UnlockEncryptionKey
    {
        /// <summary>Authorizes the user and unlocks the token; refused here, the token is left as it is.</summary>
        public static void AuthorizeAndUnlock(CscDecryptionToken decryptionToken)
        {
        }
    }
}
