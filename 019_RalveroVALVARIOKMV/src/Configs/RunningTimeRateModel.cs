using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.VALVARIO.KMV.Configs
{
	public class RunningTimeRateModel
	{
	}
}
