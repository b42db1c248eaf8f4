using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Windows.Forms;
using GalleVio.AzureDb;
using PdfSharp.Drawing;
using PdfSharp.Pdf;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;

namespace Ralvero.VALVARIO.KMV.Forms
{
	/// <summary>Writes a crane inspection as a one-page PDF: the layout form drawn onto an A4 page.</summary>
	public class CraneInspectionPdfSeq
	{
		public CraneInspectionPdfSeq(CraneInspection insp)
		{
			Insp = insp;
		}

		public CraneInspection Insp { get; }

		/// <summary>The crane's rated load as the form shows it.</summary>
		public string RatedLoad => Insp.RatedLoad > 0 ? Insp.RatedLoad + "t" : "";

		/// <summary>Asks for the file and writes the PDF.</summary>
		public void OutputPdf(IWin32Window owner)
		{
			var path = KmSaveFileDialog.ShowAndOpen(owner, new List<string> { "pdf" },
				Path.Combine(Program.DocPath, $"{Insp.EquipmentName}_{Insp.InspectionDate:yyyyMMdd}"));
			if (path.IsNullOrEmpty()) return;
			Skin.Progress(Program.ResStr.Get(nameof(CraneInspectionPdfSeq), 1), () => WritePdf(path));
			Toast.Show(Program.ResStr.Get(nameof(CraneInspectionPdfSeq), 2));
		}

		/// <summary>Draws the layout form at twice its size and puts it on an A4 page of a new PDF.</summary>
		public void WritePdf(string path)
		{
			using (var form = new CraneInspactionPdfLayoutForm(this))
			using (var bmp = form.DrawPage(2))
			using (var png = new MemoryStream())
			{
				bmp.Save(png, ImageFormat.Png);
				png.Position = 0;
				using (var doc = new PdfDocument())
				{
					var page = doc.AddPage();
					page.Size = PdfSharp.PageSize.A4;
					using (var gfx = XGraphics.FromPdfPage(page))
					using (var img = XImage.FromStream(png))
					{
						gfx.DrawImage(img, 0, 0, page.Width.Point, page.Height.Point);
					}
					doc.Save(path);
				}
			}
		}
	}

	/// <summary>A form that lays out a printed page (its <see cref="pnlBase"/> is the page) and draws itself as an image.</summary>
	public class DrawingForm : Form
	{
		protected Panel pnlBase;

		public DrawingForm()
		{
			pnlBase = new Panel { Dock = DockStyle.Fill, BackColor = Color.White, Padding = new Padding(20), Name = "pnlBase" };
			Controls.Add(pnlBase);
			FormBorderStyle = FormBorderStyle.None;
			ShowInTaskbar = false;
			StartPosition = FormStartPosition.Manual;
		}

		/// <summary>The page drawn at the scale (the form is laid out once, out of sight).</summary>
		public Bitmap DrawPage(int scale)
		{
			Location = new Point(-10000, -10000);
			Show();
			try
			{
				using (var page = new Bitmap(ClientSize.Width, ClientSize.Height))
				{
					DrawToBitmap(page, new Rectangle(Point.Empty, ClientSize));
					var ret = new Bitmap(page.Width * scale, page.Height * scale);
					using (var g = Graphics.FromImage(ret))
					{
						g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic;
						g.DrawImage(page, 0, 0, ret.Width, ret.Height);
					}
					return ret;
				}
			}
			finally
			{
				Hide();
			}
		}
	}
}
