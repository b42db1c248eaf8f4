/*
 * Edits a selected target's pin position on a map. Seq supplies the target, its stored
 * coordinates, default zoom and map type, and receives the Select, Register, Delete and Reset
 * calls made by the buttons. The map starts hidden and has no marker until InitLazily finishes its
 * asynchronous setup, so Draw enables the register and center buttons only once the marker exists.
 * Reset pulls Seq's coordinates back into the pin, recenters the map and redraws the buttons.
 */
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using System;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMV.Controls
{
    internal partial class PositionEditConfigCtrl : UserControl
    {
        public PositionEditSeqBase Seq { get; set; }

        public PositionEditConfigCtrl()
        {
            InitializeComponent();

            // In design mode the constructor stops after layout, so the Gui setup and localized
            // button texts are skipped.
            if (Program.IsDesignMode) return;

            Gui.Init(this);

            btnResetPinPosition.Text = ResStr(16);
            btnMoveMapCenter.Text = ResStr(17);
            btnDelete.Text = ResStr(18);
            btnUpdate.Text = ResStr(19);
            btnPanToPin.Text = ResStr(20);

            // Stays hidden until InitLazily has added the marker and the floor plans.
            map.Visible = false;
        }

        static string ResStr(int no) => Program.ResStr.Get("McPositionEditConfigCtrl", no);

        private void btnSelect_Click(object sender, EventArgs e)
        {
            Seq.Select();
            // A new selection also restores Seq.DefaultZoom, while the reset and delete buttons
            // keep the current zoom.
            Reset(true);
        }

        private void btnMoveMapCenter_Click(object sender, EventArgs e)
        {
            Marker.MoveToCenter();
        }

        /// <summary>
        /// Null until InitLazily has added the marker; Reset leaves the pin alone until then, and the
        /// other handlers that use it rely on their buttons being disabled until it and a target exist.
        /// </summary>
        private MapMarker Marker => map.Markers.FirstOrDefault();

        private void btnUpdate_Click(object sender, EventArgs e)
        {
            if (MsgBox.Show(ResStr(4), Program.Name, MsgBoxButtons.OkCancel) == MsgBoxButtons.Cancel) return;

            // Seq receives the pin's current coordinates, including any change made by dragging
            // it.
            Seq.Register(Marker.LatLng);
            Toast.Show(ResStr(5));
        }

        private void btnPanToPin_Click(object sender, EventArgs e)
        {
            map.MoveToMarker(Marker);
        }

        private void btnResetPinPosition_Click(object sender, EventArgs e)
        {
            Reset(false);
        }

        private void Reset(bool zoomReset)
        {
            // Seq.Reset runs first, so the pin moves to the coordinates Seq holds after resetting.
            Seq.Reset();

            Marker?.Move(Seq.LatLng.Lat, Seq.LatLng.Lng);

            if (zoomReset)
            {
                map.MoveToMarker(Marker, Seq.DefaultZoom);
            }
            else
            {
                map.MoveToMarker(Marker);
            }

            // Draw follows the move so the button states match the current target and marker.
            Draw();

            map.Refresh();
        }

        private void btnDelete_Click(object sender, EventArgs e)
        {
            if (MsgBox.Show(ResStr(8), Program.Name, MsgBoxButtons.OkCancel) == MsgBoxButtons.Cancel) return;

            Seq.Delete();
            Toast.Show(ResStr(9));

            // After deleting, the pin returns to whatever coordinates Seq then holds.
            Reset(false);
        }

        public void InitLazily()
        {
            map.Init().ContinueWith(async (_ch) =>
            {
                // A failed map initialization ends the setup here; its error is shown below.
                await _ch;

                await this.InvokeAndCast(async () =>
                {
                    map.MapType = Seq.DefaultMapType;

                    // The marker is created at 0,0, and the Reset below moves it to Seq's
                    // coordinates.
                    map.AddBasicMarker(0, 0);

                    Marker.SetDraggable(true);

                    await 1.Sec().Delay();

                    Reset(true);

                    foreach (var fp in Program.Service.GetFloorPlanInfos(false, null))
                    {
                        map.AddFloorPlan(fp);
                    }

                    map.Visible = true;
                });
            }).Unwrap().ContinueWith(t => this.InvokeAndCast(() => Skin.ExceptionMsg(t.Wait)), TaskContinuationOptions.OnlyOnFaulted);

            // Runs at once, before the map task ends, so the marker-dependent buttons stay
            // disabled until the Reset inside the task calls Draw again.
            Draw();
        }

        private void Draw()
        {
            btnSelect.Text = ResStr(13).FormatStr(Seq.TargetTitle);
            lblName.Text = Seq.TargetName;

            btnDelete.Enabled = Seq.HasTarget;
            btnUpdate.Enabled = Seq.HasTarget && Marker != null;
            btnMoveMapCenter.Enabled = Seq.HasTarget && Marker != null;
            btnPanToPin.Enabled = Seq.HasTarget;
            btnResetPinPosition.Enabled = Seq.HasTarget;
        }

        private void PositionEditConfigCtrl_Load(object sender, EventArgs e)
        {
            if (Program.IsDesignMode) return;

            Draw();
        }
    }
}
