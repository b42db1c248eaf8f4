using System;
using System.Drawing;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMLib.Controls
{
	/// <summary>
	/// The "data acquisition" mark in the main window's status bar; a click opens the terms of
	/// data use (what the viewer sets in <see cref="ShowTermsForm"/>).
	/// </summary>
	public class DataAcquisitionCtrl : UserControl
	{
		private readonly LinkLabel link = new LinkLabel();

		public DataAcquisitionCtrl()
		{
			link.Text = "Data acquisition";
			link.Dock = DockStyle.Fill;
			link.TextAlign = ContentAlignment.MiddleCenter;
			link.LinkClicked += (_, _) => ShowTermsForm?.Invoke();
			Controls.Add(link);
		}

		/// <summary>Opens the terms of data use.</summary>
		public Action ShowTermsForm { get; set; }
	}
}
