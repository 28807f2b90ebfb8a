/*
 * Encrypts and decrypts byte arrays. The input is zero-padded to a multiple of 8 bytes, then the
 * input, the output and the UTF-8 key bytes are pinned and their raw pointers passed to Crypt's
 * CBC routines. The output length always equals the padded input length. Decrypt does its work
 * under a shared static lock and logs failures before rethrowing, while Encrypt takes no lock.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Text;

namespace Galtarix.Reporting.Integration
{
    class Encryption
    {
        #region locker
        /// <summary>
        /// Lock object for Decrypt; as a string literal it is interned, so any other code locking
        /// the same literal shares this monitor.
        /// </summary>
        static string locker = "lockme";
        #endregion
        /// <summary>
        /// Produces one string per character, so an empty array gives an empty array and a
        /// surrogate pair becomes two separate strings.
        /// </summary>
        internal static string[] ToStringArray(Char[] charArray)
        {
            List<string> list_str = new List<string>();
            foreach (Char c in charArray)
            {
                list_str.Add(c.ToString());
            }
            return list_str.ToArray();
        }
        internal unsafe static byte[] Decrypt(byte[] input, string encrKey)
        {
            byte[] content = null;
            try
            {
                lock (locker)
                {
                    // Padding first makes content, and the length passed on, a multiple of 8; e.g.
                    // 13 bytes become 16, and the returned plaintext keeps the trailing zero
                    // bytes.
                    input = Pad264bitBlock(input);
                    content = new byte[input.Length];
                   
                    // Pinning stops the garbage collector moving the arrays while native pointers
                    // to them are in use.
                    GCHandle input_handle = GCHandle.Alloc(input, GCHandleType.Pinned);
                    GCHandle content_handle = GCHandle.Alloc(content, GCHandleType.Pinned);
                    IntPtr inputPtr = Marshal.UnsafeAddrOfPinnedArrayElement(input, 0);
                    IntPtr contentPtr = Marshal.UnsafeAddrOfPinnedArrayElement(content, 0);

                    byte[] keyBytes = Encoding.UTF8.GetBytes(encrKey);
                    GCHandle key_handle = GCHandle.Alloc(keyBytes, GCHandleType.Pinned);
                    IntPtr keyPtr = Marshal.UnsafeAddrOfPinnedArrayElement(keyBytes, 0);

                    // The routine runs only when all three addresses are positive; otherwise
                    // content stays all zeros and is still returned.
                    if (inputPtr.ToInt64() > 0 && contentPtr.ToInt64() > 0 && keyPtr.ToInt64() > 0)
                    {
                        Crypt crypt = new Crypt();
                        crypt.XteaCbcDecr(
                            inputPtr.ToPointer(),
                            contentPtr.ToPointer(),
                            input.Length,
                            keyPtr.ToPointer());
                    }

                    key_handle.Free();
                    input_handle.Free();
                    content_handle.Free();
                }
            }
            catch (Exception ex)
            {
                var msg = string.Format("Exception in Decrypt: {0}", ex.Message);
                Reporting.Logger.LogError(typeof(Encryption), msg);
                // On any failure the exception is logged and rethrown, so no undecrypted data is
                // returned as plaintext.
                throw;
            }
            return content;
        }

        internal unsafe static byte[] Encrypt(byte[] input, string encrKey)
        {            
                // Same padding and pinning as Decrypt, without the lock or the logging catch; e.g.
                // a 20-byte input yields 24 output bytes.
                input = Pad264bitBlock(input);
                byte[] content = new byte[input.Length];
            
                GCHandle content_handle = GCHandle.Alloc(content, GCHandleType.Pinned);
                GCHandle input_handle = GCHandle.Alloc(input, GCHandleType.Pinned);
                IntPtr inputPtr = Marshal.UnsafeAddrOfPinnedArrayElement(input, 0);
                IntPtr contentPtr = Marshal.UnsafeAddrOfPinnedArrayElement(content, 0);

                byte[] keyBytes = Encoding.UTF8.GetBytes(encrKey);
                GCHandle key_handle = GCHandle.Alloc(keyBytes, GCHandleType.Pinned);
                IntPtr keyPtr = Marshal.UnsafeAddrOfPinnedArrayElement(keyBytes, 0);

                if (inputPtr.ToInt64() > 0 && contentPtr.ToInt64() > 0 && keyPtr.ToInt64() > 0)
                {
                    Crypt crypt = new Crypt();
                    crypt.XteaCbcEncr(
                        inputPtr.ToPointer(),
                        contentPtr.ToPointer(),
                        input.Length,
                        keyPtr.ToPointer());
                }
                key_handle.Free();
                input_handle.Free();
                content_handle.Free();
            
            return content;
        }

        /// <summary>
        /// Appends zero bytes until the length is a multiple of 8, so 0 or 8 bytes stay unchanged
        /// and 9 grow to 16; a null content throws from the List constructor.
        /// </summary>
        internal static byte[] Pad264bitBlock(byte[] content)
        {
            var b_content = new List<byte>(content);
            while (b_content.Count % 8 != 0)
                b_content.Add((byte)0);
            return b_content.ToArray();
        }
    }
}
