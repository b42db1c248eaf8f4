/*
 * Wraps DataContractSerializer for round trips between objects, bytes and text, plus deep copies
 * made by serialising and then deserialising. DataContractSerializer<T> binds the serializer to
 * one type so that callers need not pass it.
 */
using System.IO;
using System.Runtime.CompilerServices;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Json;
using System.Text;

namespace Ralvero.Common.Data
{
	public static class DataContractSerializerMixIn
	{
		public static T GetObject<T>(this DataContractSerializer serializer, string text) => serializer.GetObject<T>(text.EncodeToBytes());

		public static T GetObject<T>(this DataContractSerializer serializer, byte[] bytes)
		{
			try
			{
				// A null input and any read or cast failure both yield default(T), so a failed
				// read looks like an empty result.
				if (bytes == null) { T a = default; return a; }

				using var memory = new MemoryStream(bytes);
				return (T)serializer.ReadObject(memory);
			}
			catch { T a = default; return a; }
		}

		public static string GetText(this DataContractSerializer serializer, object obj) => serializer.GetBytes(obj).DecodeToStr();

		public static byte[] GetBytes(this DataContractSerializer serializer, object obj)
		{
			using (var memory = new MemoryStream())
			{
				serializer.WriteObject(memory, obj);				
				return memory.ToArray();
			}
		}

		public static T CloneObject<T>(this DataContractSerializer serializer, T source)
		{
			var bytes = serializer.GetBytes(source);
			return serializer.GetObject<T>(bytes);
		}
		public static void Copy<T>(this DataContractSerializer serializer, T source, T result)
		{
			// The clone is a fresh object graph that is handed to NameBasedConverter.Copy together
			// with result; a failed round trip passes default(T) along.
			var clone = serializer.CloneObject(source);
			NameBasedConverter.Copy(clone, result);
		}
	}

	public class DataContractSerializer<T>
	{
		private DataContractSerializer Serializer { get; }

		public DataContractSerializer() => this.Serializer = new(typeof(T));

		public T GetObject(string text) => this.Serializer.GetObject<T>(text);
		public T GetObject(byte[] bytes) => this.Serializer.GetObject<T>(bytes);
		public string GetText(T obj) => this.Serializer.GetText(obj);
		public byte[] GetBytes(T obj) => this.Serializer.GetBytes(obj);
		public T CloneObject(T source) => this.Serializer.CloneObject(source);
		public void Copy(T source, T result) => this.Serializer.Copy(source, result);
	}
}
