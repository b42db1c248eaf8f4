/*
 * Keeps a target machine and the map defaults for editing that machine's pin. The edit sequence
 * reads the pin through Program.Service in Reset, writes it in Register, and clears it in Delete,
 * keeping LatLng in step after a read or a write. The config control wraps one such sequence, and
 * choosing a machine swaps in a new sequence that carries over the zoom and map type.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMV.Forms;

namespace Ralvero.VALVARIO.KMV.Controls
{
	/// <summary>Places a machine's pin on the map (the server keeps it; without one, the user's company's first pin or 0,0).</summary>
	internal class McPositionEditSeq : PositionEditSeqBase
	{
		public McPositionEditSeq(MachineInfo mc, double zoom, MapType mapType = MapType.Terrain)
		{
			TargetMc = mc;
			DefaultZoom = zoom;
			DefaultMapType = mapType;
		}

		public MachineInfo TargetMc { get; private set; }

		public override string TargetTitle => ResStr(1);

		public override string TargetName => TargetMc?.ToDisplayStringWithCountry(" ") ?? "";

		/// <summary>
		/// A machine without an ID counts as no target, so Reset falls back to an empty LatLng and
		/// never queries the server.
		/// </summary>
		public override bool HasTarget => TargetMc != null && TargetMc.McId.Length > 0;

		/// <summary>Opens the editor for the machine.</summary>
		public void Show(IWin32Window owner) => McPositionEditForm.Show(owner, TargetMc, DefaultZoom, DefaultMapType);

		public override void Select()
		{
			using (var form = new KmListSelectForm<MachineInfo>
			{
				Values = Program.DbManager.GetMcList(),
				ValueNameSelector = x => x.ToDisplayStringWithCountry(" "),
				Text = TargetTitle,
			})
			{
				// A null target preselects nothing; cancelling or choosing nothing keeps the
				// current machine.
				form.SetSelectedValues(new[] { TargetMc }.Where(x => x != null));
				if (form.ShowDialog() == DialogResult.OK && form.SelectedValue != null) TargetMc = form.SelectedValue;
			}
		}

		public override void Reset()
		{
			if (HasTarget.Not())
			{
				LatLng = new LatLng();
				return;
			}
			var pin = Program.Service.GetPinLocationByMcId(new List<string> { TargetMc.McId }).FirstOrDefault();
			LatLng = pin == null ? new LatLng() : new LatLng { Lat = pin.Latitude, Lng = pin.Longitude };
		}

		public override void Register(LatLng latLng)
		{
			// The service takes longitude before latitude, unlike LatLng's usual order.
			Program.Service.UpdatePinLocation(TargetMc.McId, latLng.Lng, latLng.Lat);
			LatLng = latLng;
		}

		/// <summary>
		/// Both coordinates are written as NaN, while LatLng keeps its last value.
		/// </summary>
		public override void Delete() => Program.Service.UpdatePinLocation(TargetMc.McId, double.NaN, double.NaN);

		private static string ResStr(int no) => Program.ResStr.Get(nameof(McPositionEditSeq), no);
	}

	/// <summary>The position editor of a machine's pin.</summary>
	internal class McPositionEditConfigCtrl : PositionEditConfigCtrl
	{
		private readonly McPositionEditSeq seq = new McPositionEditSeq(null, 10);

		public McPositionEditConfigCtrl()
		{
			Seq = seq;
		}

		public MapType DefaultMapType
		{
			get => seq.DefaultMapType;
			set => seq.DefaultMapType = value;
		}

		public double DefaultZoom
		{
			get => seq.DefaultZoom;
			set => seq.DefaultZoom = value;
		}

		public MachineInfo TargetMc
		{
			get => seq.TargetMc;
			// The zoom and map type come from the sequence created with this control, not from the
			// one Seq currently holds.
			set => Seq = new McPositionEditSeq(value, seq.DefaultZoom, seq.DefaultMapType);
		}
	}
}
