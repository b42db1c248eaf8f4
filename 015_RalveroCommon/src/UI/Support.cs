/*
 * Small UI helpers: a serializable latitude and longitude pair, a flag for whether the mouse
 * button is down over a control, a drag-to-scroll helper for a panel, and a trace listener that
 * forwards each written text to its Notify subscribers.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using Ralvero.Common.Data;

namespace Ralvero.Common.UI
{
    /// <summary>緯度・経度 (passed to and from the server)</summary>
    [Serializable]
    [System.Runtime.Serialization.DataContract]
    public class LatLng
    {
        public LatLng() { }

        public LatLng(double lat, double lng)
        {
            Lat = lat;
            Lng = lng;
        }

        [System.Runtime.Serialization.DataMember]
        public double Lat { get; set; }

        [System.Runtime.Serialization.DataMember]
        public double Lng { get; set; }
    }

    /// <summary>Follows the mouse button over a control.</summary>
    internal class ControlHelper
    {
        public ControlHelper(Control ctl)
        {
            ctl.MouseDown += (s, e) => MouseIsDown = true;
            ctl.MouseUp += (s, e) => MouseIsDown = false;
            // Leaving the control clears the flag too, so a button still held outside it reads as
            // not down.
            ctl.MouseLeave += (s, e) => MouseIsDown = false;
        }

        public bool MouseIsDown { get; private set; }
    }

    /// <summary>ドラッグでスクロールする: while it runs, moving the mouse with the button down scrolls the panel.</summary>
    internal class DragScroller
    {
        ScrollableControl _Ctl;
        Point _Last;

        public void Start(ScrollableControl ctl)
        {
            _Ctl = ctl;
            // Starting from the cursor's screen position makes the first move scroll only by the
            // distance since Start.
            _Last = Cursor.Position;
            ctl.MouseMove += Ctl_MouseMove;
        }

        void Ctl_MouseMove(object sender, MouseEventArgs e)
        {
            var p = Cursor.Position;
            if (e.Button == MouseButtons.Left)
            {
                var pos = _Ctl.AutoScrollPosition;
                // AutoScrollPosition reads back negative but is set with positive values, hence
                // the negation; read (-100, -40) and a move 10 pixels right gives (90, 40), so the
                // content follows the mouse.
                _Ctl.AutoScrollPosition = new Point(-pos.X - (p.X - _Last.X), -pos.Y - (p.Y - _Last.Y));
            }
            // Updated on every move, even with no button down, so a later press does not jump.
            _Last = p;
        }

        public void End()
        {
            if (_Ctl != null) { _Ctl.MouseMove -= Ctl_MouseMove; }
            _Ctl = null;
        }
    }

    /// <summary>トレースの送り手</summary>
    public interface ITraceEventSender
    {
        event Action<string> Notify;
        void Start();
        void Stop();
    }

    /// <summary>Sends each line written through Trace (Log writes there) to TraceView.</summary>
    internal class TraceEventSender : TraceListener, ITraceEventSender
    {
        public event Action<string> Notify = delegate { };

        public void Start()
        {
            // The Contains check stops a second registration, which would raise Notify twice per
            // text.
            if (Trace.Listeners.Contains(this).Not()) { Trace.Listeners.Add(this); }
        }

        public void Stop() => Trace.Listeners.Remove(this);

        public override void Write(string message) => Notify(message);

        /// <summary>
        /// The text goes out without a line break added.
        /// </summary>
        public override void WriteLine(string message) => Notify(message);
    }
}
