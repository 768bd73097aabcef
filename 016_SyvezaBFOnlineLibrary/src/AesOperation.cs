/*
 * Encrypts and decrypts strings with AES and carries the result as Base64 text. Both methods build
 * the key the same way and use the shared iv and blockSize, so text from EncryptString only comes
 * back through DecryptString given the same key string. An empty input maps to an empty output in
 * both directions.
 */
using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace Syveza.BFOnline.Library
{
    public class AesOperation
    {
        public static byte[] iv = new byte[]{ 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16 };

        /// <summary>
        /// Block size in bits; 128 gives 16-byte blocks, which matches the 16 bytes of iv.
        /// </summary>
        public static int blockSize = 128;

        public static string EncryptString(string key, string plainText)
        {
            if (plainText.Length == 0) return "";

            byte[] array = Encoding.Unicode.GetBytes(plainText);
            byte[] array2;
            using (SymmetricAlgorithm symmetricAlgorithm = Aes.Create())
            {
                HashAlgorithm hashAlgorithm = MD5.Create();
                symmetricAlgorithm.BlockSize = AesOperation.blockSize;
                // The MD5 hash of the key's UTF-16 bytes is always 16 bytes, so any key string
                // yields a 128-bit AES key.
                symmetricAlgorithm.Key = hashAlgorithm.ComputeHash(Encoding.Unicode.GetBytes(key));
                symmetricAlgorithm.IV = AesOperation.iv;
                ICryptoTransform transform = symmetricAlgorithm.CreateEncryptor(symmetricAlgorithm.Key, symmetricAlgorithm.IV);
                using (MemoryStream memoryStream = new MemoryStream())
                {
                    using (CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Write))
                    {
                        // The writer encodes the text with its default UTF-8 encoding, not the
                        // UTF-16 used for the key; DecryptString's reader decodes it back the same
                        // way.
                        using (StreamWriter streamWriter = new StreamWriter(cryptoStream))
                        {
                            streamWriter.Write(plainText);
                        }
                        // This reads the buffer only after the writer is disposed, which flushes
                        // the text through the crypto stream and writes the final padded block;
                        // reading earlier would leave that block out.
                        array2 = memoryStream.ToArray();
                    }
                }
            }
            return Convert.ToBase64String(array2);
        }

        public static string DecryptString(string key, string cipherText)
        {
            if (cipherText.Length == 0) return "";

            byte[] array = Convert.FromBase64String(cipherText);
            using (SymmetricAlgorithm symmetricAlgorithm = Aes.Create())
            {
                HashAlgorithm hashAlgorithm = MD5.Create();
                symmetricAlgorithm.BlockSize = AesOperation.blockSize;
                symmetricAlgorithm.Key = hashAlgorithm.ComputeHash(Encoding.Unicode.GetBytes(key));
                symmetricAlgorithm.IV = AesOperation.iv;
                ICryptoTransform transform = symmetricAlgorithm.CreateDecryptor(symmetricAlgorithm.Key, symmetricAlgorithm.IV);
                using (MemoryStream memoryStream = new MemoryStream(array))
                {
                    using (CryptoStream cryptoStream = new CryptoStream(memoryStream, transform, CryptoStreamMode.Read))
                    {
                        using (StreamReader streamReader = new StreamReader(cryptoStream))
                        {
                            return streamReader.ReadToEnd();
                        }
                    }
                }
            }
        }
    }
}
