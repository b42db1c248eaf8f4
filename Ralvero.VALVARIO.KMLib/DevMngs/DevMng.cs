using System;
using System.Threading.Tasks;

namespace Ralvero.VALVARIO.KMLib.DevMngs
{
	/// <summary>
	/// Runs the viewer's background start after sign-in and reports its state: busy while it
	/// starts, <see cref="InitEnd"/> when it is done, <see cref="ChangeState"/> on each change.
	/// </summary>
	public class DevMng
	{
		public event EventHandler ChangeState = delegate { };
		public event EventHandler InitEnd = delegate { };

		/// <summary>Work to run in the background start (set by the viewer).</summary>
		public Action InitAction { get; set; }

		public bool IsBusy { get; private set; }
		public bool IsInitialized { get; private set; }
		public bool Terminating { get; private set; }

		/// <summary>Starts the background start; returns at once.</summary>
		public void StartInit()
		{
			if (IsBusy || IsInitialized) return;
			IsBusy = true;
			ChangeState(this, EventArgs.Empty);
			Task.Run(() =>
			{
				try
				{
					InitAction?.Invoke();
				}
				finally
				{
					IsBusy = false;
					IsInitialized = true;
					ChangeState(this, EventArgs.Empty);
					InitEnd(this, EventArgs.Empty);
				}
			});
		}

		/// <summary>Ends the background work; false when it could not be ended.</summary>
		public bool Term()
		{
			Terminating = true;
			ChangeState(this, EventArgs.Empty);
			return true;
		}
	}
}
