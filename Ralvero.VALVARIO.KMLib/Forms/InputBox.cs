using System.Drawing;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMLib.Forms
{
	/// <summary>Asks the user for one line of text.</summary>
	public static class InputBox
	{
		/// <summary>Shows the question; on OK <paramref name="value"/> holds what was entered.</summary>
		public static DialogResult Show(string prompt, string title, ref string value)
		{
			using (var form = new KmDialogBase { Text = title, ClientSize = new Size(420, 130) })
			{
				var label = new Label { Text = prompt, Dock = DockStyle.Top, Height = 40, Padding = new Padding(8, 8, 8, 0) };
				var text = new TextBox { Text = value ?? "", Dock = DockStyle.Top };
				var panel = new Panel { Dock = DockStyle.Fill, Padding = new Padding(8) };
				panel.Controls.Add(text);
				form.MainPanel.Controls.Add(panel);
				form.MainPanel.Controls.Add(label);
				form.AddButtons();
				var result = form.ShowDialog();
				if (result == DialogResult.OK) value = text.Text;
				return result;
			}
		}
	}
}
