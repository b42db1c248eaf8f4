using System.Collections;
using GalleVio.AzureDb;

namespace Ralvero.VALVARIO.KMV.Controls
{
	/// <summary>
	/// The part of the history search condition editor that handles one condition type: it moves
	/// the condition between the controls and the settings, shows the controls the type uses and
	/// searches the server with it.
	/// </summary>
	public interface IHistoryDataSearchConditionEditor<T>
	{
		/// <summary>The condition being edited (one instance for the editor's life).</summary>
		T Config { get; }

		/// <summary>The history type the condition belongs to.</summary>
		MessageType Type { get; }

		void ConfigToCtl();

		void CtlToConfig();

		/// <summary>One page of rows (display columns), the total count the server reports and its message.</summary>
		(IList list, int count, string message) GetData(int offset, int limit, bool forGrid);

		/// <summary>Shows the controls the type uses (the editor hides all others before).</summary>
		void SetConditionVisibility();

		/// <summary>Sets the condition back to its defaults (the controls follow on ConfigToCtl).</summary>
		void Reset();

		void Validate();
	}
}
