using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Forms;
using MenuItem = Ralvero.VALVARIO.KMLib.MenuItem;

namespace Ralvero.VALVARIO.KMV.AdminFuncs
{
	/// <summary>
	/// The administrator's apps and their gate: an admin app opens only after the administrator
	/// password is entered (the first admin app asks to set it). The password is kept as a hash in
	/// the settings.
	/// </summary>
	public class AdminFunctionsSeq
	{
		/// <summary>True once an administrator password is set.</summary>
		public bool HasPassword => Program.EditedConfig.AdminPasswordHash.IsNullOrEmpty().Not();

		/// <summary>The administrator's apps for the menu.</summary>
		public List<MenuItem> CreateMenuItems(Form owner)
		{
			return AdminAccountMixin.GetAll().Select((type, i) => new MenuItem(
				type.ConfigName(),
				() => Program.PluginMng.ShowAdminConfig(type.ToString()),
				type.Image(), 100 + i, MenuCategory.Admin, type.Summary(), "Admin" + type.ImageName())).ToList();
		}

		/// <summary>Runs the action when the administrator password is entered right.</summary>
		public void Execute(IWin32Window owner, Action action)
		{
			var passwd = "";
			if (HasPassword.Not())
			{
				if (InputBox.Show(ResStr(1), Program.Name, ref passwd).IsNotOk() || passwd.IsNullOrEmpty()) return;
				Program.EditedConfig.AdminPasswordHash = Hash(passwd);
				Program.EditedConfig.Write();
			}
			else
			{
				if (InputBox.Show(ResStr(2), Program.Name, ref passwd).IsNotOk()) return;
				if (Hash(passwd) != Program.EditedConfig.AdminPasswordHash)
				{
					MsgBox.Show(ResStr(3), Program.Name, MsgBoxButtons.OK, MessageBoxIcon.Error);
					return;
				}
			}
			action();
		}

		private static string Hash(string passwd)
		{
			using (var sha = SHA256.Create())
			{
				return Convert.ToBase64String(sha.ComputeHash(Encoding.UTF8.GetBytes(passwd)));
			}
		}

		private static string ResStr(int no) => Program.ResStr.Get(nameof(AdminFunctionsSeq), no);
	}
}
