/*
 * Base for FINS command objects: subclasses set the MRC and SRC codes and override GetArgs to
 * build their argument bytes, while the base GetArgs throws.
 */
using System.Collections.Generic;
using Ralvero.Common.Data;


namespace Ralvero.Common.Device
{
	internal class FinsCmdBase
	{
		public byte MRC {get;protected set;}
		public byte SRC {get;protected set;}
		public virtual List<byte> GetArgs()
		{
			throw Exceptions.NotSupported();
		}
		public bool NeedResponse {get;protected set;} = true;
		public List<byte> Args {get;protected set;} = new List<byte>();
		public List<byte> Results {get; protected set;} = new List<byte>();


	}
}
