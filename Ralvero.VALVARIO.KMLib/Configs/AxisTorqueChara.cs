using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLib.Configs
{
	/// <summary>One point of a torque characteristic: torque (N·m) at a spindle speed (min-1).</summary>
	public class TorqueChara : ConfigBase
	{
		/// <summary>Gravity (N per kgf): a torque in kgf·m is the one in N·m divided by it.</summary>
		public const double G = 9.80665;

		public int MainAxisRev { get; set; }
		public double Torque { get; set; }

		private IniFlow<TorqueChara> CreateFlow()
		{
			var f = new IniFlow<TorqueChara>(this);
			f.Add(x => x.MainAxisRev, 0);
			f.Add(x => x.Torque, 0d);
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);
	}

	/// <summary>The torque characteristic of an axis (spindle), as the logger's settings hold it.</summary>
	public class AxisTorqueChara : ConfigBase
	{
		public bool Enabled { get; set; }
		public List<TorqueChara> Charas { get; set; } = new List<TorqueChara>();

		private IniFlow<AxisTorqueChara> CreateFlow()
		{
			var f = new IniFlow<AxisTorqueChara>(this);
			f.Add(x => x.Enabled, false);
			f.AddConfigList(Charas, "Charas");
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);

		/// <summary>Sorts the points by speed.</summary>
		public override void Validate() => Charas = Charas.OrderBy(x => x.MainAxisRev).ToList();
	}

	public static class AxisTorqueCharaMixIn
	{
		public static void Validate(this List<AxisTorqueChara> charas) => charas.ForEach(x => x.Validate());
	}
}
