using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.VALVARIO.KMV.CutResults
{
	public class MacroOutputData
	{
	}
}
