using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLib.Configs
{
	/// <summary>
	/// The servers the viewer can sign in to ("targets"), by name, read from WebApi.ini beside the
	/// program. "Out" is the server reached from outside the maker's network; others are shown only
	/// in developer mode.
	/// </summary>
	public class WebApiConfig : ConfigBase
	{
		public const string OutTarget = "Out";
		public const string FileName = "WebApi.ini";

		private static WebApiConfig _Default;

		/// <summary>The targets read from WebApi.ini (read once).</summary>
		public static WebApiConfig Default
		{
			get
			{
				if (_Default == null)
				{
					var cfg = new WebApiConfig();
					cfg.Read();
					_Default = cfg;
				}
				return _Default;
			}
		}

		protected override string DefaultFilePath => Path.Combine(AppDomain.CurrentDomain.BaseDirectory, FileName);

		/// <summary>Target name → server address (e.g. http://127.0.0.1:8731/KMS).</summary>
		public Dictionary<string, string> Targets { get; } = new Dictionary<string, string>();

		private IniFlow<WebApiConfig> CreateFlow()
		{
			var f = new IniFlow<WebApiConfig>(this);
			f.AddDictionary(Targets, "Targets");
			return f;
		}

		protected override bool ReadInner(IniBase ini)
		{
			Targets.Clear();
			var ret = CreateFlow().Read(ini);
			if (Targets.Count == 0)
			{
				Targets[OutTarget] = "http://127.0.0.1:8731/KMS";
			}
			return ret;
		}

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);

		/// <summary>The names the sign-in dialog offers.</summary>
		public static List<string> GetTargetNames(bool developerDebug)
			=> TargetIsOutOnly(developerDebug) ? new List<string> { OutTarget } : Default.Targets.Keys.ToList();

		/// <summary>True when the user can only sign in to the outside server.</summary>
		public static bool TargetIsOutOnly(bool developerDebug)
			=> developerDebug == false || Default.Targets.Count <= 1;

		/// <summary>The address of a target; the outside server for an unknown name.</summary>
		public static string GetAddress(string target)
		{
			if (target != null && Default.Targets.TryGetValue(target, out var address)) return address;
			return Default.Targets.TryGetValue(OutTarget, out var outAddress) ? outAddress : Default.Targets.Values.First();
		}
	}
}
