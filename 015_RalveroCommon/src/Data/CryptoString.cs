/*
 * Encrypts strings to Base64 text and back by running their UTF-8 bytes through CryptoBytes, with
 * results memoized per string and key pair. The key is resolved to the default before the lookup,
 * so calls with a null, empty or default key share cache entries. Each direction has its own
 * Memoizer, built in the static constructor with MaxCount 20 and a MaxTime of one hour.
 */
using System;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Text;

namespace Ralvero.Common.Data
{
	public static class CryptoString
	{
		#region Memoizer

		private static Memoizer<CryptoStringArgs, string> EncryptoMemo { get; }
		private static Memoizer<CryptoStringArgs, string> DecryptoMemo { get; }

		static CryptoString()
		{
			EncryptoMemo = new Memoizer<CryptoStringArgs, string>(x => EncryptoInner(x.Str, x.Key))
			{
				MaxCount = 20,
				MaxTime = 1.Hour(),
			};
			DecryptoMemo = new Memoizer<CryptoStringArgs, string>(x => DecryptoInner(x.Str, x.Key))
			{
				MaxCount = 20,
				MaxTime = 1.Hour(),
			};
		}

		/// <summary>
		/// As a struct it compares field by field by default, so two args with equal Str and Key
		/// are equal.
		/// </summary>
		private struct CryptoStringArgs
		{
			public string Str { get; }
			public string Key { get; }

			public CryptoStringArgs(string str, string key)
			{
				this.Str = str;
				this.Key = key;
			}
		}

		#endregion

		#region Encrypto

		public static string Encrypto(string str) => Encrypto(str, CryptoBytes.DefaultKey);

		[MethodImpl(MethodImplOptions.Synchronized)]
		public static string Encrypto(string str, string key)
		{
			if (key.IsNullOrEmpty()) { key = CryptoBytes.DefaultKey; }

			return EncryptoMemo.Get(new(str, key));
		}

		[MethodImpl(MethodImplOptions.Synchronized)]
		private static string EncryptoInner(string str, string key)
		{
			return Convert.ToBase64String(CryptoBytes.Encrypto(Encoding.UTF8.GetBytes(str), key));
		}

		#endregion

		#region Decrypto

		public static string Decrypto(string str) => Decrypto(str, CryptoBytes.DefaultKey);

		[MethodImpl(MethodImplOptions.Synchronized)]
		public static string Decrypto(string str, string key)
		{
			if (key.IsNullOrEmpty()) { key = CryptoBytes.DefaultKey; }

			return DecryptoMemo.Get(new(str, key));
		}

		[MethodImpl(MethodImplOptions.Synchronized)]
		private static string DecryptoInner(string str, string key)
		{
			// Invalid Base64 makes FromBase64String throw before any decryption is tried.
			return CryptoBytes.Decrypto(Convert.FromBase64String(str), key).DecodeToStr(Encoding.UTF8);
		}

		#endregion
	}
}
