using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.VALVARIO.KMLib.Controls;

namespace Ralvero.VALVARIO.KMLib.Forms
{
	/// <summary>
	/// A dialog that edits a list of values in a one-column grid (one value a row, a blank row adds one);
	/// OK takes the rows that the validator accepts.
	/// </summary>
	public class InputDataGridViewForm<T> : KmDialogBase
	{
		private readonly DataGridView dgv = new KmDataGridView();
		private readonly Func<T, bool> validator;

		public InputDataGridViewForm(string title, IEnumerable<T> values, Func<T, bool> validator)
		{
			this.validator = validator ?? (_ => true);
			Text = title;
			dgv.Dock = DockStyle.Fill;
			dgv.AllowUserToAddRows = true;
			dgv.AllowUserToDeleteRows = true;
			dgv.RowHeadersVisible = false;
			dgv.ColumnHeadersVisible = false;
			dgv.Columns.Add(new DataGridViewTextBoxColumn { Name = "clmValue", AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill });
			foreach (var value in values ?? Enumerable.Empty<T>())
			{
				dgv.Rows.Add(value?.ToString() ?? "");
			}
			pnlMain.Controls.Add(dgv);
			AddOkCancelButtons(() =>
			{
				dgv.EndEdit();
				Result = GetValues();
				return Result != null;
			});
			Size = new Size(420, 420);
		}

		/// <summary>The values taken at OK.</summary>
		public List<T> Result { get; private set; }

		/// <summary>The rows' values (blank rows left out); null when a row is not a valid value.</summary>
		private List<T> GetValues()
		{
			var ret = new List<T>();
			foreach (DataGridViewRow row in dgv.Rows)
			{
				var text = row.IsNewRow ? "" : row.Cells[0].Value?.ToString() ?? "";
				if (text.Trim() == "") continue;
				T value;
				try
				{
					value = (T)Convert.ChangeType(text.Trim(), typeof(T));
				}
				catch (Exception)
				{
					return null;
				}
				if (!validator(value)) return null;
				ret.Add(value);
			}
			return ret;
		}

		/// <summary>Edits the list; returns the new list, or null when cancelled.</summary>
		public static List<T> Show(IWin32Window owner, string title, IEnumerable<T> values, Func<T, bool> validator)
		{
			using (var form = new InputDataGridViewForm<T>(title, values, validator))
			{
				return form.ShowDialog(owner) == DialogResult.OK ? form.Result : null;
			}
		}
	}
}
