using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace Galtarix.Reporting.Configuration.Server
{
	/// <summary>
	/// Encrypts the database passwords of Configuration.xml: AES with a key derived from the pass
	/// phrase, base64-encoded. The ETL agent decrypts them with the same pass phrase.
	/// </summary>
	static class Encryption
	{
		private static readonly byte[] SALT = Encoding.ASCII.GetBytes("Galtarix.Reporting");

		public static string EncryptString(string ClearText, string PassPhrase)
		{
			byte[] data = Encoding.UTF8.GetBytes(ClearText ?? "");
			return Convert.ToBase64String(Transform(data, PassPhrase, true));
		}

		public static string DecryptString(string CipherText, string PassPhrase)
		{
			byte[] data = Convert.FromBase64String(CipherText);
			return Encoding.UTF8.GetString(Transform(data, PassPhrase, false));
		}

		private static byte[] Transform(byte[] data, string PassPhrase, bool encrypt)
		{
			using (Rfc2898DeriveBytes key = new Rfc2898DeriveBytes(PassPhrase, SALT, 1000))
			using (Aes aes = Aes.Create())
			{
				aes.Key = key.GetBytes(32);
				aes.IV = key.GetBytes(16);
				using (MemoryStream ms = new MemoryStream())
				{
					using (CryptoStream cs = new CryptoStream(ms, encrypt ? aes.CreateEncryptor() : aes.CreateDecryptor(), CryptoStreamMode.Write))
					{
						cs.Write(data, 0, data.Length);
					}
					return ms.ToArray();
				}
			}
		}
	}
}
