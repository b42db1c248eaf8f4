using System.Collections.Generic;
using System.Linq;
using GalleVio;
using Ralvero.VALVARIO.KMLib;

namespace Ralvero.VALVARIO.KMV.McInfoViews
{
	/// <summary>The machines the machine information lists, and those the user has full access to.</summary>
	public class McInfoSeq
	{
		/// <summary>The ids of the machines of the user's company (read with the list).</summary>
		public List<string> FullAccessMcIds { get; private set; } = new List<string>();

		/// <summary>Reads the machines from the server (the records the user may see).</summary>
		public List<MachineInfoKey> GetMcInfos()
		{
			var (all, fullAccess) = Program.DbManager.GetAllMcInfosAndFullAccessMcIds(true, false);
			FullAccessMcIds = fullAccess;
			return all.Cast<MachineInfoKey>().ToList();
		}
	}
}
