/*
 * Names the digest algorithms a hash may use, numbered 0 through 2.
 */
using System.Security.Cryptography;

namespace Syveza.BatchFlow4.Updater
{
    internal enum HashType
    {
        MD5      = 0,
        SHA1     = 1,
        SHA512   = 2
    }
}
