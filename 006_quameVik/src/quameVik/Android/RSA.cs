/*
 * Keeps one RSA key pair in static fields and exposes string-based encrypt and decrypt helpers,
 * including variants named for Java interop. The static constructor reads the stored keys through
 * the PrivateKey and PublicKey properties. It generates a missing private key and derives a
 * missing public key before any other member runs.
 */
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using myRone;

namespace quameVik.Android
{
	/// <summary>
	/// Inside quameVik.Android this name hides System.Security.Cryptography.RSA, so code here must
	/// qualify the framework type.
	/// </summary>
	public class RSA
	{
		private static string _privateKey;

		private static string _publicKey;

		[MethodImpl(MethodImplOptions.NoInlining)]
		static RSA()
		{
			_privateKey = PrivateKey;
			_publicKey = PublicKey;
			// The private key is settled first because the public key fallback below derives from
			// _privateKey. Reversing the order would derive from an empty value on a first run.
			if (string.IsNullOrEmpty(_privateKey))
			{
				_privateKey = RSAEncryption.GenerateRSAKeys();
				PrivateKey = _privateKey;
			}
			if (string.IsNullOrEmpty(_publicKey))
			{
				// Example: on a first run both properties are empty, so a new private key is
				// generated above and its public half is derived here. If only the public key is
				// missing, it is derived from the stored private key.
				_publicKey = RSAEncryption.GetRSAPublicKey(_privateKey);
				PublicKey = _publicKey;
			}
		}

		public static string PrivateKey
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return null;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		public static string PublicKey
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return null;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		public static string PublicKeyMd5
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return null;
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static RSACryptoServiceProvider CreateRSA()
		{
			return null;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string GenerateRSAKeys()
		{
			return null;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string GetRSAPublicKey(string keys)
		{
			return null;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string EncryptRSAToJava(string publicKey, string clearText)
		{
			return null;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string DecryptRSAFromJava(string privateKey, string cypherText)
		{
			return null;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string EncryptRSA(string publicKey, string clearText)
		{
			return null;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string DecryptRSA(string privateKey, string cypherText)
		{
			return null;
		}
	}
}
