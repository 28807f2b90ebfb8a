/*
 * Round-trips data through FileCryptoAPI's file, text and in-memory calls and compares the result
 * with the original. Each test instance gets its own temporary folder, created in the constructor
 * and deleted with its contents in Dispose, plus a freshly generated key. All calls share the
 * fixed Iv. The tests check that non-ASCII letters and the file encoding survive, that every
 * binary byte does, and that a wrong key or a missing input raises an exception.
 */
using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;
using Galtarix.Transformation.Encryption;
using Xunit;

namespace Galtarix.Transformation.Encryption.Tests
{
    public class FileCryptoAPITests : IDisposable
    {
        /// <summary>
        /// Passed with the key to every call; ciphertexts only compare equal when both key and this
        /// value match.
        /// </summary>
        private const string Iv = "0123456789abcdef";
        /// <summary>
        /// A hyphen-free GUID gives each test instance a folder no other instance shares.
        /// </summary>
        private readonly string _dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
        private readonly string _key = SymmetricKeyGenerator.GenerateRandomSymmetricKey();

        public FileCryptoAPITests() => Directory.CreateDirectory(_dir);

        public void Dispose() => Directory.Delete(_dir, true);

        private string PathOf(string name) => Path.Combine(_dir, name);

        [Fact]
        public void TextFileEncryptedAndDecryptedKeepsTextAndEncoding()
        {
            // Encoding.Unicode writes UTF-16 with a byte order mark, so the byte comparison below
            // also covers the mark.
            File.WriteAllText(PathOf("plain.txt"), "Rechnung Nr. 4711 – Müller", Encoding.Unicode);

            FileCryptoAPI.EncryptTextFile(PathOf("plain.txt"), PathOf("cipher.txt"), _key, Iv);
            Assert.DoesNotContain("Rechnung", File.ReadAllText(PathOf("cipher.txt")));
            FileCryptoAPI.DecryptTextFile(PathOf("cipher.txt"), PathOf("back.txt"), _key, Iv);

            Assert.Equal("Rechnung Nr. 4711 – Müller", File.ReadAllText(PathOf("back.txt")));
            // Decrypting to memory must return the original file bytes, byte order mark included.
            Assert.Equal(File.ReadAllBytes(PathOf("plain.txt")), FileCryptoAPI.DecryptTextFileToMemoryBytes(PathOf("cipher.txt"), _key, Iv));
        }

        [Fact]
        public void Utf8TextFileWithoutByteOrderMarkKeepsItsLetters()
        {
            // Without a byte order mark, the round trip must keep the UTF-8 bytes of the dash and
            // ü exactly and add no mark.
            File.WriteAllText(PathOf("plain.txt"), "Rechnung Nr. 4711 – Müller", new UTF8Encoding(false));

            FileCryptoAPI.EncryptTextFile(PathOf("plain.txt"), PathOf("cipher.txt"), _key, Iv);
            FileCryptoAPI.DecryptTextFile(PathOf("cipher.txt"), PathOf("back.txt"), _key, Iv);

            Assert.Equal(File.ReadAllBytes(PathOf("plain.txt")), File.ReadAllBytes(PathOf("back.txt")));
        }

        [Fact]
        public void BinaryFileEncryptedToFileDecryptsToSameBytes()
        {
            byte[] data = new byte[1000];
            // Seed 7 gives the same 1000 bytes on every run.
            new Random(7).NextBytes(data);
            File.WriteAllBytes(PathOf("data.bin"), data);

            FileCryptoAPI.EncryptFileToFile(PathOf("data.bin"), PathOf("data.enc"), _key, Iv);
            FileCryptoAPI.DecryptFileToFile(PathOf("data.enc"), PathOf("data.out"), _key, Iv);
            Assert.Equal(data, File.ReadAllBytes(PathOf("data.out")));

            FileCryptoAPI.EncryptMemoryToFileBinary(PathOf("mem.enc"), data, _key, Iv);
            // Memory-to-file encryption must also be readable by file-to-memory decryption.
            Assert.Equal(data, FileCryptoAPI.DecryptFileToMemoryBytes(PathOf("mem.enc"), _key, Iv));
        }

        [Fact]
        public void TextInMemoryRoundTripsAndFileToMemoryMatches()
        {
            string cipher = FileCryptoAPI.EncryptMemory("secret settings", _key, Iv);
            Assert.Equal("secret settings", FileCryptoAPI.DecryptMemory(cipher, _key, Iv));

            File.WriteAllText(PathOf("s.txt"), "secret settings");
            // The same text, key and Iv must give identical output whether the text comes from
            // memory or from a file.
            Assert.Equal(cipher, FileCryptoAPI.EncryptFileToMemory(PathOf("s.txt"), _key, Iv));
        }

        [Fact]
        public void WrongKeyOrMissingFileFails()
        {
            string cipher = FileCryptoAPI.EncryptMemory("secret settings", _key, Iv);
            string otherKey = SymmetricKeyGenerator.GenerateRandomSymmetricKey();

            // Two equal keys would let decryption succeed and hide the failure this test expects.
            Assert.NotEqual(_key, otherKey);
            Assert.Throws<CryptographicException>(() => FileCryptoAPI.DecryptMemory(cipher, otherKey, Iv));
            Assert.Throws<FileNotFoundException>(() => FileCryptoAPI.EncryptFileToFile(PathOf("none.bin"), PathOf("x.enc"), _key, Iv));
        }
    }
}
