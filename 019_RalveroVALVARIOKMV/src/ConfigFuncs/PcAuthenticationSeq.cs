using System;
using System.Windows.Forms;
using GalleVio;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.Valvario.TORDAVEX;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMV.Configs;

namespace Ralvero.VALVARIO.KMV.ConfigFuncs
{
	/// <summary>
	/// PC authentication: the server keeps which PCs a user may use the viewer on. An approved PC
	/// passes; otherwise the user asks for a token (sent to the user's mail address with the
	/// personal information), enters it, and the server approves this PC.
	/// </summary>
	public class PcAuthenticationSeq
	{
		public string LoginId { get; set; } = "";

		/// <summary>What the server handed back at the last approval (kept in the settings; compared with the server's at each start).</summary>
		public string EncryptedPcAuthenticationInfo { get; set; } = "";

		/// <summary>The personal information sent with the request.</summary>
		public PersonalInfo PersonalInfo { get; } = new PersonalInfo();

		/// <summary>Called before the request is sent (the viewer saves the entered information).</summary>
		public Action RequestAct { get; set; } = () => { };

		/// <summary>Checks this PC with the server and, when it is not approved, runs the request.</summary>
		public (bool success, bool passwordChanged) Execute(IWin32Window owner)
		{
			var pcKey = WebService.CreatePcKey();
			var info = Program.Service.GetPcAuthentication();
			if (IsApproved(info, pcKey))
			{
				// The server's information differs from the one kept at the last approval when the
				// password was changed since: the viewer then restarts.
				var passwordChanged = EncryptedPcAuthenticationInfo.IsNullOrEmpty().Not() && EncryptedPcAuthenticationInfo != info.EncryptedInfo;
				EncryptedPcAuthenticationInfo = info.EncryptedInfo;
				return (true, passwordChanged);
			}

			if (MsgBox.Show(ResStr(1), Program.Name, MsgBoxButtons.OKCancel, MessageBoxIcon.Information).IsNotOk())
			{
				return (false, false);
			}
			RequestAct();
			Program.Service.RequestPcToken(new PcAuthenticationRequestInfo
			{
				PcKey = pcKey,
				OperationUser = LoginId,
				UserMailAddress = PersonalInfo.UserMailAddress,
				Company = PersonalInfo.Company,
			});

			var token = "";
			if (InputBox.Show(ResStr(2), Program.Name, ref token).IsNotOk()) return (false, false);
			if (token.IsNullOrEmpty())
			{
				return (false, false);
			}
			Program.Service.ApprovePcAuthentication(token.Trim());
			info = Program.Service.GetPcAuthentication();
			if (IsApproved(info, pcKey).Not())
			{
				MsgBox.Show(ResStr(3), Program.Name, MsgBoxButtons.OK, MessageBoxIcon.Error);
				return (false, false);
			}
			EncryptedPcAuthenticationInfo = info.EncryptedInfo;
			return (true, false);
		}

		private static bool IsApproved(PcAuthenticationInfo info, string pcKey)
			=> info != null && info.IsApproved && info.PcKey == pcKey;

		/// <summary>
		/// Takes the user information the server holds into the settings; true when something changed.
		/// </summary>
		public static bool UpdateUserInfo(AppConfig config)
		{
			if (Program.Service.IsConnected.Not()) return false;
			var info = Program.Service.GetPersonalInfo();
			if (info == null) return false;
			var before = config.ToIni().ToString();
			if (info.UserMailAddress.IsNullOrEmpty().Not()) config.UserMailAddress = info.UserMailAddress;
			if (info.Company.IsNullOrEmpty().Not()) config.UserCompanyName = info.Company;
			return before != config.ToIni().ToString();
		}

		private static string ResStr(int no) => Program.ResStr.Get(nameof(PcAuthenticationSeq), no);
	}
}
