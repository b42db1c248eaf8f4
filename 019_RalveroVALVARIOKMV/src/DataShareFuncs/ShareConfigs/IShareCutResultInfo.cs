using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.VALVARIO.KMV.DataShareFuncs.ShareConfigs
{
	public interface IShareCutResultInfo
	{
	}
}
