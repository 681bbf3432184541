// Stand-in for the outside key helper library "myRone" that 006's quameVik.Android.RSA calls
// (RSAEncryption): makes a new RSA key pair, and gives the public half of a pair, as the XML
// strings of .NET's RSACryptoServiceProvider.
using System.Security.Cryptography;

namespace myRone
{
    public static class RSAEncryption
    {
        public static string GenerateRSAKeys()
        {
            using (var rsa = new RSACryptoServiceProvider(1024))
            {
                return rsa.ToXmlString(true);
            }
        }

        public static string GetRSAPublicKey(string keys)
        {
            using (var rsa = new RSACryptoServiceProvider())
            {
                rsa.FromXmlString(keys);
                return rsa.ToXmlString(false);
            }
        }
    }
}
