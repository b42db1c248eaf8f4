using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;

namespace Ralvero.VALVARIO.KMV.Controls
{
	/// <summary>
	/// What the position editor edits: a target (chosen by the user) with a pin on the map, read from and
	/// written to the server.
	/// </summary>
	internal abstract class PositionEditSeqBase
	{
		public double DefaultZoom { get; set; } = 10;
		public MapType DefaultMapType { get; set; } = MapType.Terrain;

		/// <summary>The position shown (the target's stored pin, or the default place).</summary>
		public LatLng LatLng { get; protected set; } = new LatLng();

		/// <summary>What kind of thing is placed (for the "choose …" button).</summary>
		public abstract string TargetTitle { get; }

		public abstract string TargetName { get; }

		public abstract bool HasTarget { get; }

		/// <summary>Lets the user choose the target.</summary>
		public abstract void Select();

		/// <summary>Reads the target's stored position again.</summary>
		public abstract void Reset();

		/// <summary>Stores the position as the target's.</summary>
		public abstract void Register(LatLng latLng);

		/// <summary>Removes the target's position.</summary>
		public abstract void Delete();
	}
}
