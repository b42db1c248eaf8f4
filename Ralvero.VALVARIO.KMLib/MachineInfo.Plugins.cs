using System;
using System.Collections.Generic;
using System.Windows.Forms;
using GalleVio;

namespace Ralvero.VALVARIO.KMLib
{
	public partial class MachineInfo
	{
		/// <summary>The machine is in use (not disabled, not disposed).</summary>
		public bool IsValidMc => IsDisable == false && MachineDisposalDate == null;

		/// <summary>The machine's data all belong to one path (<see cref="DataPathNo"/>).</summary>
		public bool DataPathNoEnabled { get; set; }

		public int DataPathNo { get; set; }

		/// <summary>When (UTC) the logger last wrote the machine's operation data.</summary>
		public DateTime OperationWriteUtcDate { get; set; }

		public DateTime GetOperationWriteUtcDate() => OperationWriteUtcDate;

		/// <summary>The viewer's order of machines (as <see cref="GalleVio.MachineInfoKey.GetSortComparison"/>).</summary>
		public static int CompareMachineInfo(MachineInfo x, MachineInfo y) => GetSortComparison(false)(x, y);
	}

	public static class MachineInfoListMixIn
	{
		/// <summary>Lets the user pick one machine of the list (null on cancel), as MachineInfoMixIn.SelectItem.</summary>
		public static T SelectItem<T>(this List<T> items, IWin32Window owner, T selected, bool sort) where T : MachineInfoKey
			=> MachineInfoMixIn.SelectItem(items, owner, selected, sort);
	}
}
