/*
 * Provides one shared resource-string lookup over the common resources, plus thin throw helpers
 * that forward each call to the shared error helpers. The helpers are marked DoesNotReturn, so the
 * compiler treats code after a call as unreachable.
 */
using Ralvero.Common.UI;
using Ralvero.Valvario.TORDAVEX.Properties;
using System;
using System.Diagnostics.CodeAnalysis;
using System.Windows.Forms;

using Ralvero.Common.Data.Err;
using Ralvero.Common;

namespace Ralvero.Valvario.TORDAVEX
{
	public static class ClientApp
	{
		/// <summary>
		/// Created once, when the static class is initialized, and shared by all callers.
		/// </summary>
		public static ResString ResStr { get; } = new ResString(Resources.CommonResString.ResourceManager);


		[DoesNotReturn]
		public static void ThrowCancel() =>Ralvero.Common.Data.Err.Common.ThrowCancel();
		[DoesNotReturn]
		public static void ThrowException() => Ralvero.Common.Data.Err.Common.ThrowException();
		[DoesNotReturn]
		public static void ThrowException(string msg) =>Ralvero.Common.Data.Err.Common.ThrowException(msg);
		[DoesNotReturn]
		public static void ThrowException(Exception ex, string msg = "") =>Ralvero.Common.Data.Err.Common.ThrowException(ex, msg);
		[DoesNotReturn]
		public static void ThrowException(string category, string msg) =>Ralvero.Common.Data.Err.Common.ThrowException(category, msg);
	}
}
