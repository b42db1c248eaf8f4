using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.VALVARIO.KMLib.AutoVersionUp
{
	public class SelfAutoVersionUpSeq
	{
	}
}
