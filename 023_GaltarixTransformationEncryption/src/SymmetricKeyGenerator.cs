using System;
using System.Security.Cryptography;

namespace Galtarix.Transformation.Encryption
{
    public static class SymmetricKeyGenerator
    {
        // in bytes, 32 bytes = 256 bits
        private const int KeyLength = 32;

        // helper method used to securely generate a random key
        public static string GenerateRandomSymmetricKey()
        {
            using (RNGCryptoServiceProvider RNG = new RNGCryptoServiceProvider())
            {
                byte[] buffer = new byte[KeyLength];
                RNG.GetBytes(buffer);
                string randomKey = Convert.ToBase64String(buffer);
                return randomKey;
            }
        }
    }
}
