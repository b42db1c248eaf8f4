/*
 * Encrypts and decrypts byte arrays with DES, using a key string whose UTF-8 bytes fill both the
 * key and the IV. One DES provider is shared, and the last encryptor and decryptor are kept
 * together with the key they were built for. Repeated calls with the same key reuse that transform
 * when the platform reports it as reusable. The methods that touch the provider are Synchronized,
 * which on static methods locks the type, so the shared Key and IV are not changed mid-operation.
 * Null or empty keys fall back to DefaultKey, which is taken from ResString.
 */
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Text;

namespace Ralvero.Common.Data
{
	public static class CryptoBytes
	{
		private static readonly DESCryptoServiceProvider Des = new DESCryptoServiceProvider();

		private static string EncryptorKey = "";
		private static ICryptoTransform Encryptor = null;
		private static string DecryptorKey = "";
		private static ICryptoTransform Decryptor = null;

		internal static string DefaultKey { get; } = ResStr(0);

		public static byte[] Encrypto(byte[] bytes) => Encrypto(bytes, DefaultKey);

		[MethodImpl(MethodImplOptions.Synchronized)]
		public static byte[] Encrypto(byte[] bytes, string key)
		{
			if (key.IsNullOrEmpty()) { key = DefaultKey; }

			CryptoStream crypto = null;
			MemoryStream memory = null;

			try
			{
				if (Encryptor == null || EncryptorKey != key || IsCacheSupport.Not())
				{
					var keyBytes = Encoding.UTF8.GetBytes(key);
					// The same resized bytes serve as both key and IV: "abc" becomes 8 bytes
					// ending in five zeros, and a longer key is cut to the provider's length.
					Des.Key = ResizeBytes(keyBytes, Des.Key.Length);
					Des.IV = ResizeBytes(keyBytes, Des.IV.Length);
					Encryptor = Des.CreateEncryptor();
					EncryptorKey = key;
				}

				memory = new MemoryStream();
				crypto = new CryptoStream(memory, Encryptor, CryptoStreamMode.Write);

				crypto.Write(bytes, 0, bytes.Length);
				// Flushing the final block writes the padding; without it the output would lack
				// its last block.
				crypto.FlushFinalBlock();

				return memory.ToArray();
			}
			catch
			{
				EncryptorKey = "";
				throw;
			}
			finally
			{
				if (crypto != null) { crypto.Close(); }
				if (memory != null) { memory.Close(); }
			}
		}

		[MethodImpl(MethodImplOptions.Synchronized)]
		public static byte[] Decrypto(byte[] bytes) => Decrypto(bytes, DefaultKey);

		[MethodImpl(MethodImplOptions.Synchronized)]
		public static byte[] Decrypto(byte[] bytes, string key)
		{
			if (key.IsNullOrEmpty()) { key = DefaultKey; }

			MemoryStream memory = null;
			CryptoStream crypto = null;

			try
			{
				if (Decryptor == null || DecryptorKey != key || IsCacheSupport.Not())
				{
					var keyBytes = Encoding.UTF8.GetBytes(key);
					Des.Key = ResizeBytes(keyBytes, Des.Key.Length);
					Des.IV = ResizeBytes(keyBytes, Des.IV.Length);
					Decryptor = Des.CreateDecryptor();
					DecryptorKey = key;
				}

				memory = new MemoryStream(bytes);
				crypto = new CryptoStream(memory, Decryptor, CryptoStreamMode.Read);

				return crypto.ReadAll();
			}
			catch
			{
				DecryptorKey = "";
				throw;
			}
			finally
			{
				if (crypto != null) { crypto.Close(); }
				if (memory != null) { memory.Close(); }
			}
		}

		private static string ResStr(int no) => ResString.GetStr("CryptoString", no);

		/// <summary>
		/// Evaluated once from a throwaway encryptor; when it is false, every call rebuilds its
		/// transform.
		/// </summary>
		private static bool IsCacheSupport { get; } = Des.CreateEncryptor().CanReuseTransform;

		private static byte[] ResizeBytes(byte[] bytes, int newSize)
		{
			var newBytes = (byte[])bytes.Clone();
			System.Array.Resize(ref newBytes, newSize);
			return newBytes;
		}
	}
}
