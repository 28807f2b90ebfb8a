using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace Galtarix.Reporting.ETLAgent.Util
{
    /// <summary>
    /// Decrypts the database passwords of Configuration.xml, which the reporting configuration
    /// program (121) writes AES-encrypted, base64-encoded, with a key derived from the shared pass
    /// phrase.
    /// </summary>
    internal class Encryption
    {
        private const string PASS_PHRASE = "<PASS_PHRASE>";
        private static readonly byte[] SALT = Encoding.ASCII.GetBytes("Galtarix.Reporting");

        public string DecryptString(string cipherText)
        {
            byte[] data = Convert.FromBase64String(cipherText);
            using (Rfc2898DeriveBytes key = new Rfc2898DeriveBytes(PASS_PHRASE, SALT, 1000))
            using (Aes aes = Aes.Create())
            {
                aes.Key = key.GetBytes(32);
                aes.IV = key.GetBytes(16);
                using (MemoryStream ms = new MemoryStream())
                {
                    using (CryptoStream cs = new CryptoStream(ms, aes.CreateDecryptor(), CryptoStreamMode.Write))
                    {
                        cs.Write(data, 0, data.Length);
                    }
                    return Encoding.UTF8.GetString(ms.ToArray());
                }
            }
        }
    }
}
