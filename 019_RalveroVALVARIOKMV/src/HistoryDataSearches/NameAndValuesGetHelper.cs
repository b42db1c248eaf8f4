using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.VALVARIO.KMV.HistoryDataSearches
{
	public static class NameAndValuesGetHelper
	{
	}
}
