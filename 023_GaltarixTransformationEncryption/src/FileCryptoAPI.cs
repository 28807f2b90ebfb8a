using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace Galtarix.Transformation.Encryption
{
    public static class FileCryptoAPI
    {
        private const int AesBlockSize = 128;

        private static void RemoveReadOnlyAttribute(string filePath)
        {
            FileAttributes initialAttributes = File.GetAttributes(filePath);
            File.SetAttributes(filePath, FileAttributes.Normal);
        }

        private static void DeleteExistingOutputFile(string outputFile)
        {
            if (File.Exists(outputFile))
            {
                RemoveReadOnlyAttribute(outputFile);
                File.Delete(outputFile);
            }
        }

        private static Tuple<byte[], byte[]> ConvertKeyAndIvToBytes(string symmetricKey, string initializationVector)
        {
            byte[] key = Encoding.UTF8.GetBytes(symmetricKey);
            key = SHA256.Create().ComputeHash(key); // note: makes key 256 bits (32 bytes) which is larger than we need, but cannot handle invalid key length error
            byte[] initVector = Encoding.UTF8.GetBytes(initializationVector);
            
            return new Tuple<byte[], byte[]> (key, initVector);
        }

        public static void EncryptFileToFile(string inputFile, string outputFile, string symmetricKey, string initializationVector)
        {
            using (AesCryptoServiceProvider provider = new AesCryptoServiceProvider())
            {
                Tuple<byte[], byte[]> keyAndIv = ConvertKeyAndIvToBytes(symmetricKey, initializationVector);

                DeleteExistingOutputFile(outputFile);

                using (FileStream outputstream = new FileStream(outputFile, FileMode.Create))
                {
                    using (ICryptoTransform transform = provider.CreateEncryptor(keyAndIv.Item1, keyAndIv.Item2))
                    {
                        using (CryptoStream cryptostream = new CryptoStream(outputstream, transform, CryptoStreamMode.Write))
                        {
                            using (FileStream inputstream = new FileStream(inputFile, FileMode.Open, FileAccess.Read))
                            {
                                int bytesread = 0;
                                int blocksize = provider.BlockSize;
                                byte[] block = new byte[blocksize];

                                do
                                {
                                    // read a chunk of data from input                    
                                    bytesread = inputstream.Read(block, 0, blocksize);

                                    // encrypt it
                                    cryptostream.Write(block, 0, bytesread);
                                }
                                while (bytesread > 0);
                            }
                        }
                    }
                }
            }
        }

        public static void EncryptMemoryToFileBinary(string outputFile, byte[] binaryData, string symmetricKey, string initializationVector)
        {
            using (AesCryptoServiceProvider provider = new AesCryptoServiceProvider())
            {
                Tuple<byte[], byte[]> keyAndIv = ConvertKeyAndIvToBytes(symmetricKey, initializationVector);

                DeleteExistingOutputFile(outputFile);

                using (FileStream outputstream = new FileStream(outputFile, FileMode.Create))
                {
                    using (ICryptoTransform transform = provider.CreateEncryptor(keyAndIv.Item1, keyAndIv.Item2))
                    {
                        using (CryptoStream cryptostream = new CryptoStream(outputstream, transform, CryptoStreamMode.Write))
                        {
                            using (MemoryStream inputstream = new MemoryStream(binaryData))
                            {
                                int bytesread = 0;
                                int blocksize = provider.BlockSize;
                                byte[] block = new byte[blocksize];

                                do
                                {
                                    // read a chunk of data from input                    
                                    bytesread = inputstream.Read(block, 0, blocksize);

                                    // encrypt it
                                    cryptostream.Write(block, 0, bytesread);
                                }
                                while (bytesread > 0);
                            }
                        }
                    }
                }
            }
        }

        public static string EncryptFileToMemory(string inputFile, string symmetricKey, string initializationVector)
        {
            string currentText = File.ReadAllText(inputFile);

            byte[] cipherText = EncryptMemoryToByteArray(currentText, symmetricKey, initializationVector);
            // used frequently to convert the byte array to a character string for storage
            string asBase64String = Convert.ToBase64String(cipherText);

            return asBase64String;
        }

        public static void EncryptTextFile(string inputFile, string outputFile, string symmetricKey, string initializationVector)
        {
            // get the text and remember the encoding so we can maintain it when writing the output
            string currentText = GetTextFromFileWithEncoding(inputFile, out Encoding outputFileEncoding);

            byte[] cipherText = EncryptMemoryToByteArray(currentText, symmetricKey, initializationVector);

            // IMPORTANT! We cannot just write out the cipherText bytes because there are some invalid chars for ASCII encoding 
            // (much better to encode as Base64 string, which has no invalid chars, and write that string).  Otherwise, when 
            // reading the file later, it can easily give an error
            // "Encoding failed because of invalid bytes encountered during decoding." which causes all kinds of mayhem
            // The FromBase64String() method can convert this string BACK into the original bytes array when decrypting.
            string asBase64String = Convert.ToBase64String(cipherText);

            // reapply the previous encoding and write out the file text
            File.WriteAllText(outputFile, asBase64String, outputFileEncoding);
        }

        public static void DecryptTextFile(string inputFile, string outputFile, string symmetricKey, string initializationVector)
        {
            // The file MUST be bytes that were produced by the EncryptTextFile() method, which was encoded as a Base64 string
            string currentText = GetTextFromFileWithEncoding(inputFile, out Encoding outputFileEncoding);

            // IMPORTANT! We need to convert the string into bytes using the Base64 method, before attempting to decrypt below
            // Without this conversion, it will not decrypt correctly.
            byte[] cipherBytes = Convert.FromBase64String(currentText);

            string originalDecrypted = DecryptMemoryBytes(cipherBytes, symmetricKey, initializationVector);
            File.WriteAllText(outputFile, originalDecrypted, outputFileEncoding);
        }

        public static byte[] DecryptTextFileToMemoryBytes(string inputFile, string symmetricKey, string initializationVector)
        {
            // The file MUST be bytes that were produced by the EncryptTextFile() method, which was encoded as a Base64 string
            string currentText = GetTextFromFileWithEncoding(inputFile, out Encoding outputFileEncoding);

            // Now find out the preamble for this file so that we can put it in front of the result.  The Encoding that this method 
            // returns to us is unicode encoding with a 2-char preamble.  The file starts with this 2-char preamble (255, 254) 
            // which must be written as well.  This tells the program reading the text file how to read the file correctly.
            byte[] preambleBytes = outputFileEncoding.GetPreamble();

            // IMPORTANT! We need to convert the string into bytes using the Base64 method, before attempting to decrypt below
            // Without this conversion, it will not decrypt correctly.
            byte[] cipherBytesToDecrypt = Convert.FromBase64String(currentText);

            byte[] decryptedBytesPreambleRemoved = DecryptBytesToReturnBytesInMemory(cipherBytesToDecrypt, symmetricKey, initializationVector, outputFileEncoding);

            //(must be the same encoding of the original file)
            byte[] result = new byte[preambleBytes.Length + decryptedBytesPreambleRemoved.Length];
            Buffer.BlockCopy(preambleBytes, 0, result, 0, preambleBytes.Length);
            Buffer.BlockCopy(decryptedBytesPreambleRemoved, 0, result, preambleBytes.Length, decryptedBytesPreambleRemoved.Length);

            return result;
        }

        public static string GetTextFromFileWithEncoding(string inputFile, out Encoding typeOfEncoding)
        {
            string readFileText;
            // this encoding is only used if there is no BOM.  There is no way to pass into this method, because it returns 
            // a valid encoding type (the one its BOM shows, else UTF8) discovered in the detect method below.
            Encoding defaultEncoding = new UTF8Encoding(false);

            using (FileStream inputstream = new FileStream(inputFile, FileMode.Open, FileAccess.Read))
            using (StreamReader currentStreamReader = new StreamReader(inputstream, defaultEncoding, true))
            {
                readFileText = currentStreamReader.ReadToEnd();
                typeOfEncoding = currentStreamReader.CurrentEncoding;
                return readFileText;
            }
        }
    

        public static byte[] EncryptMemoryToByteArray(string inputText, string symmetricKey, string initializationVector)
        {
            using (AesCryptoServiceProvider provider = new AesCryptoServiceProvider())
            {
                Tuple<byte[], byte[]> keyAndIv = ConvertKeyAndIvToBytes(symmetricKey, initializationVector);

                using (MemoryStream outputStream = new MemoryStream())
                {
                    using (ICryptoTransform transform = provider.CreateEncryptor(keyAndIv.Item1, keyAndIv.Item2))
                    {
                        using (CryptoStream cryptostream = new CryptoStream(outputStream, transform, CryptoStreamMode.Write))
                        {
                            using (StreamWriter writer = new StreamWriter(cryptostream))
                            {
                                writer.Write(inputText);
                            }

                            return outputStream.ToArray();
                        }
                    }
                }
            }
        }

        // returns the encrypted text as a base64 string
        public static string EncryptMemory(string inputText, string symmetricKey, string initializationVector)
        {
            // first do the encrypt
            byte[] cipherText = EncryptMemoryToByteArray(inputText, symmetricKey, initializationVector);

            string outputString = Convert.ToBase64String(cipherText);

            return outputString;
        }

        public static void DecryptFileToFile(string inputFile, string outputFile, string symmetricKey, string initializationVector)
        {
            using (AesCryptoServiceProvider provider = new AesCryptoServiceProvider())
            {
                Tuple<byte[], byte[]> keyAndIv = ConvertKeyAndIvToBytes(symmetricKey, initializationVector);

                DeleteExistingOutputFile(outputFile);

                using (FileStream inputstream = new FileStream(inputFile, FileMode.Open, FileAccess.Read))
                using (FileStream outputstream = new FileStream(outputFile, FileMode.Create))
                using (ICryptoTransform transform = provider.CreateDecryptor(keyAndIv.Item1, keyAndIv.Item2))
                using (CryptoStream cryptostream = new CryptoStream(inputstream, transform, CryptoStreamMode.Read))
                {
                    int bytesread = 0;
                    int blocksize = provider.BlockSize;
                    byte[] block = new byte[blocksize];

                    do
                    {
                        // read a chunk of data from input                    
                        bytesread = cryptostream.Read(block, 0, blocksize);

                        // decrypt it
                        outputstream.Write(block, 0, bytesread);
                    }
                    while (bytesread > 0);
                }
            }
        }

        public static string DecryptFileToMemoryString(string inputFile, string symmetricKey, string initializationVector)
        {
            using (AesCryptoServiceProvider provider = new AesCryptoServiceProvider())
            {
                Tuple<byte[], byte[]> keyAndIv = ConvertKeyAndIvToBytes(symmetricKey, initializationVector);

                using (FileStream inputstream = new FileStream(inputFile, FileMode.Open, FileAccess.Read))
                using (ICryptoTransform transform = provider.CreateDecryptor(keyAndIv.Item1, keyAndIv.Item2))
                using (CryptoStream cryptostream = new CryptoStream(inputstream, transform, CryptoStreamMode.Read))
                using (System.IO.StreamReader currentStreamReader = new System.IO.StreamReader(cryptostream))
                {
                    string decryptedText = currentStreamReader.ReadToEnd();
                    return decryptedText;
                }
            }
        }
    
       
        public static byte[] DecryptFileToMemoryBytes(string inputFile, string symmetricKey, string initializationVector)
        {
            using (AesCryptoServiceProvider provider = new AesCryptoServiceProvider())
            {
                Tuple<byte[], byte[]> keyAndIv = ConvertKeyAndIvToBytes(symmetricKey, initializationVector);

                // write out to memorystream and then return what was decrypted
                using (MemoryStream outputStream = new MemoryStream())
                {
                    using (FileStream inputstream = new FileStream(inputFile, FileMode.Open, FileAccess.Read))
                    using (ICryptoTransform transform = provider.CreateDecryptor(keyAndIv.Item1, keyAndIv.Item2))
                    using (CryptoStream cryptostream = new CryptoStream(inputstream, transform, CryptoStreamMode.Read))
                    {
                        int bytesread = 0;
                        int blocksize = AesBlockSize;
                        byte[] block = new byte[blocksize];

                        do
                        {
                            // read a chunk of data from input                    
                            bytesread = cryptostream.Read(block, 0, blocksize);

                            // decrypt it
                            outputStream.Write(block, 0, bytesread);
                        }
                        while (bytesread > 0);
                    }

                    using (FileStream inputstream = new FileStream(inputFile, FileMode.Open, FileAccess.Read))
                    {
                        inputstream.Seek(0, SeekOrigin.Begin);
                    }
                    return outputStream.ToArray();
                }
            }
        }


        public static string DecryptMemoryBytes(byte[] cipherBytes, string symmetricKey, string initializationVector)
        {
            using (AesCryptoServiceProvider provider = new AesCryptoServiceProvider())
            {
                Tuple<byte[], byte[]> keyAndIv = ConvertKeyAndIvToBytes(symmetricKey, initializationVector);

                // read from the memory stream and put what was decrypted into the string
                using (MemoryStream cipherStream = new MemoryStream(cipherBytes))
                using (ICryptoTransform transform = provider.CreateDecryptor(keyAndIv.Item1, keyAndIv.Item2))
                using (CryptoStream cryptostream = new CryptoStream(cipherStream, transform, CryptoStreamMode.Read))
                using (System.IO.StreamReader currentStreamReader = new System.IO.StreamReader(cryptostream))
                {
                    string decryptedText = currentStreamReader.ReadToEnd();
                    return decryptedText;
                }
            }
        }

        public static byte[] DecryptBytesToReturnBytesInMemory(byte[] cipherBytes, string symmetricKey, string initializationVector, Encoding fileEncoding)
        {
            using (AesCryptoServiceProvider provider = new AesCryptoServiceProvider())
            {
                Tuple<byte[], byte[]> keyAndIv = ConvertKeyAndIvToBytes(symmetricKey, initializationVector);

                // read from the memory stream and put what was decrypted into the string
                using (MemoryStream cipherStream = new MemoryStream(cipherBytes))
                using (ICryptoTransform transform = provider.CreateDecryptor(keyAndIv.Item1, keyAndIv.Item2))
                using (CryptoStream cryptostream = new CryptoStream(cipherStream, transform, CryptoStreamMode.Read))
                using (System.IO.StreamReader currentStreamReader = new System.IO.StreamReader(cryptostream))
                {
                    string decryptedText = currentStreamReader.ReadToEnd();
                    byte[] decryptedBytes = fileEncoding.GetBytes(decryptedText);
                    return decryptedBytes;
                }
            }
        }

        public static string DecryptMemory(string cipherText, string symmetricKey, string initializationVector)
        {
            byte[] cipherBytes = Convert.FromBase64String(cipherText);
            return DecryptMemoryBytes(cipherBytes, symmetricKey, initializationVector);
        }
    }
}
