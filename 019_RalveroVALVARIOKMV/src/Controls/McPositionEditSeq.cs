using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.VALVARIO.KMV.Controls
{
	public class McPositionEditSeq
	{
	}
}
