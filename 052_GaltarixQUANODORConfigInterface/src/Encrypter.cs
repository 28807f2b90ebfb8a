using System.Security.Cryptography;
using System.Text;

namespace Galtarix.QUANODOR.Global
{
  /// <summary>
  /// Password bytes: a password travels and is stored in cluster settings as its text bytes, which
  /// GetStringFromByteArray turns back into the password; a server keeps a relational database password
  /// encrypted with DPAPI (EncryptMemoryString) and decrypts it only while it builds a connection.
  /// </summary>
  public static class Encrypter
  {
    public static byte[] GetByteArrayFromString(ref string text)
    {
      return Encoding.Unicode.GetBytes(text);
    }

    public static byte[] GetEncryptableByteArrayFromString(ref string text)
    {
      return GetByteArrayFromString(ref text);
    }

    public static byte[] GetEncryptedPasswordBytes(string password)
    {
      return GetByteArrayFromString(ref password);
    }

    public static string GetStringFromByteArray(byte[] bytes)
    {
      return Encoding.Unicode.GetString(bytes);
    }

    public static void EncryptMemoryString(ref byte[] bytes)
    {
      bytes = ProtectedData.Protect(bytes, null, DataProtectionScope.LocalMachine);
    }

    public static void DecryptMemoryString(ref byte[] bytes)
    {
      bytes = ProtectedData.Unprotect(bytes, null, DataProtectionScope.LocalMachine);
    }
  }
}
