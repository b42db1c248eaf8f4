using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.VALVARIO.KMV.Welder3D
{
	public class Welder3DSeq
	{
	}
}
