using System.Runtime.CompilerServices;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Crypto.Digests;
using Org.BouncyCastle.Crypto.Generators;
using Org.BouncyCastle.Crypto.Parameters;

namespace iCloudRescue.Encrypt.eckey
{
    /// <summary>
    /// BouncyCastle wrapper for PBKDF2 derivation.
    /// </summary>
    public sealed class PBKDF2
    {
        /// <summary>
        /// Defaults to SHA-1, so callers must pass another digest explicitly to derive with a
        /// different hash.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] Generate(byte[] password, byte[] salt, int iterations, int lengthBits) =>
            Generate(new Sha1Digest(), password, salt, iterations, lengthBits);

        /// <summary>
        /// Length is in bits, not bytes: 256 yields a 32-byte key. Pkcs5S2ParametersGenerator is
        /// PBKDF2 with HMAC over the given digest.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static byte[] Generate(IDigest digest, byte[] password, byte[] salt, int iterations, int lengthBits)
        {
            Pkcs5S2ParametersGenerator g = new Pkcs5S2ParametersGenerator(digest);
            g.Init(password, salt, iterations);
            // Derivation without an IV returns a plain KeyParameter, so this cast holds.
            KeyParameter key = (KeyParameter)g.GenerateDerivedParameters(lengthBits);
            return key.GetKey();
        }
    }
}
