using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.VALVARIO.KMV.Welder3D
{
	public class Welder3DConfig : Ralvero.Common.Data.ConfigBase
	{
		protected override bool ReadInner(Ralvero.Common.Data.IniBase ini) => true;

		protected override bool WriteInner(Ralvero.Common.Data.IniBase ini, bool all) => true;
	}
}
