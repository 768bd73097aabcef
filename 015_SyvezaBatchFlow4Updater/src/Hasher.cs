/*
 * Computes an MD5, SHA1 or SHA512 digest of a file and returns it as lowercase hex. Any other
 * HashType value yields an empty string after the file has still been opened and closed.
 */
using System;
using System.Linq;
using System.Text;
using System.Security.Cryptography;

namespace Syveza.BatchFlow4.Updater
{
      internal static class Hasher
      {
            internal static string HashFile(string filePath, HashType algo)
            {
                  System.IO.Stream fs = new System.IO.FileStream(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read);
                  string hashString = "";
                  switch (algo)
                  {
                        case HashType.MD5:
                              hashString = makeHashString(MD5.Create().ComputeHash(fs));
                              break;
                        case HashType.SHA1:
                              hashString = makeHashString(SHA1.Create().ComputeHash(fs));
                              break;
                        case HashType.SHA512:
                              hashString = makeHashString(SHA512.Create().ComputeHash(fs));
                              break;
                        default:
                              hashString = "";
                              break;
                  }

                  fs.Close();
                  fs.Dispose();
                  fs = null;

                  return hashString;
            }

            private static string makeHashString(byte[] hash)
            {
                  StringBuilder builder = new StringBuilder(hash.Length * 2);
                  // Each byte becomes two hex digits, e.g. 0xAB gives "ab", so an MD5 digest of 16
                  // bytes gives 32 characters.
                  foreach (byte @byte in hash) builder.Append(@byte.ToString("X2").ToLower());
                  return builder.ToString();
            }

      }
}
