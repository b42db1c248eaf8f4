using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLib.Configs
{
	/// <summary>One point of a torque characteristic: torque at a speed.</summary>
	[DataContract]
	public class TorqueChara : ConfigBase
	{
		[DataMember] public double Rev { get; set; }
		[DataMember] public double Torque { get; set; }

		private IniFlow<TorqueChara> CreateFlow()
		{
			var f = new IniFlow<TorqueChara>(this);
			f.Add(x => x.Rev, 0d);
			f.Add(x => x.Torque, 0d);
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);
	}

	/// <summary>The torque characteristic of an axis (spindle), as the logger's settings hold it.</summary>
	[DataContract]
	public class AxisTorqueChara : ConfigBase
	{
		[DataMember] public bool Enabled { get; set; }
		[DataMember] public List<TorqueChara> Charas { get; set; } = new List<TorqueChara>();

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
		public override void Validate() => Charas = Charas.OrderBy(x => x.Rev).ToList();
	}

	public static class AxisTorqueCharaMixIn
	{
		public static void Validate(this List<AxisTorqueChara> charas) => charas.ForEach(x => x.Validate());
	}
}
