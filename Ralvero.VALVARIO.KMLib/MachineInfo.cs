using System;
using System.Linq;
using System.Reflection;
using GalleVio;

namespace Ralvero.VALVARIO.KMLib
{
	/// <summary>
	/// A machine as the viewer shows it: the server's machine record (<see cref="MachineInfoKey"/>)
	/// and what the viewer adds about it.
	/// </summary>
	public partial class MachineInfo : MachineInfoKey, IMachineInfoLite
	{
		public MachineInfo()
		{
		}

		public MachineInfo(MachineInfoKey key)
		{
			CopyFrom(key);
		}

		/// <summary>The PC the machine's logger runs on.</summary>
		public string RunningPcName { get; set; } = "";

		/// <summary>The logger records spindle torque for this machine.</summary>
		public bool TorquePresence { get; set; }

		/// <summary>The logger keeps a tool list for this machine.</summary>
		public bool ToolPresence { get; set; }

		/// <summary>Remote support can be woken for this machine.</summary>
		public bool IsRemoteEnabled { get; set; }

		/// <summary>The machine belongs to the signed-in user's company.</summary>
		public bool IsMyCompany { get; set; }

		/// <summary>Copies every public property that both records have.</summary>
		public void CopyFrom(MachineInfoKey src)
		{
			if (src == null) return;
			foreach (var p in src.GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance)
				         .Where(x => x.CanRead && x.GetIndexParameters().Length == 0))
			{
				var dest = GetType().GetProperty(p.Name, BindingFlags.Public | BindingFlags.Instance);
				if (dest != null && dest.CanWrite && dest.PropertyType.IsAssignableFrom(p.PropertyType))
				{
					dest.SetValue(this, p.GetValue(src));
				}
			}
		}

		/// <summary>"country, company, factory, name" joined with the separator.</summary>
		public string ToDisplayStringWithCountry(string separator)
		{
			var values = new[] { "Country", "Company", "Factory", "Name" }
				.Select(x => GetType().GetProperty(x)?.GetValue(this) as string)
				.Where(x => string.IsNullOrEmpty(x) == false);
			return string.Join(separator, values);
		}

		/// <summary>"company, factory, line, name" (those that are set) joined with the delimiter.</summary>
		public string McStr(string delimiter = " ")
			=> string.Join(delimiter, new[] { Company, Factory, LineName, Name }.Where(x => string.IsNullOrEmpty(x) == false));

		/// <summary>The machine as lists show it (<see cref="McStr"/> on one line).</summary>
		public string ToDisplayString() => McStr(" ");
	}
}
