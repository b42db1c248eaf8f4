using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using GalleVio.ServiceArgses;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.ShareConfigs;
using Ralvero.VALVARIO.KMLib.ToolConsultings;
using Ralvero.VALVARIO.ToolConsultingPlugin.Pages;
using Ralvero.VALVARIO.ViewerPluginBase;

[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Parts.Tests")]

namespace Ralvero.VALVARIO.ToolConsultingPlugin
{
	/// <summary>
	/// The workflow of a tool consultation between a client (the machine's user) and a tool maker, kept on the
	/// server: the client adds tools and requests it; both sides approve it with the token the server mails them;
	/// the maker starts it, proposes a tool for each item and completes the proposals; the client tries the
	/// proposed tools and completes the consultation.
	/// </summary>
	internal class ConsultingSeq
	{
		/// <summary>The consultation shown.</summary>
		public ToolConsultingInfo Info { get; private set; } = new ToolConsultingInfo();

		/// <summary>The window that shows it (null before <see cref="Show"/>).</summary>
		internal ConsultingForm Form { get; private set; }

		private static Ralvero.Valvario.TORDAVEX.WebService Service => Program.Viewer.Service;

		private static string LoginUser => Service.LoginInfo?.OperationUser ?? "";

		/// <summary>The user answers as the tool maker (the consultation's maker, or a tool maker while it has none).</summary>
		public bool IsMaker
			=> Info.Maker.LoginId.IsNullOrEmpty()
				? Program.Viewer.ServerInfo.IsToolMaker && Info.Client.LoginId.EqualsIgnoreCase(LoginUser).Not()
				: Info.Maker.LoginId.EqualsIgnoreCase(LoginUser);

		/// <summary>The user asks for the consultation.</summary>
		public bool IsClient => IsMaker.Not();

		/// <summary>
		/// Opens the consultation of the id; an empty id starts a new one for a machine the user picks (a tool maker
		/// picks one of the consultations sent to him instead).
		/// </summary>
		public void Show(string id)
		{
			if (Load(id).Not()) return;
			Form = new ConsultingForm(this);
			Program.Viewer.AddChildForm(Form);
		}

		/// <summary>Reads or starts the consultation; false when the user chose none.</summary>
		internal bool Load(string id)
		{
			if (id.IsNotEmpty())
			{
				Info = Service.GetToolConsultingInfo(id);
				return true;
			}
			if (Program.Viewer.ServerInfo.IsToolMaker)
			{
				var infos = Service.GetToolConsultingInfos();
				if (infos.Count == 0)
				{
					MsgBox.Show(ResStr(1), Program.Name);
					return false;
				}
				var selected = SelectOne<ToolConsultingInfo>(infos, x => $"{x.Mc.McStr(" ")}  {x.Client.LoginId}  {x.UpdateDate:yyyy/MM/dd HH:mm}", ResStr(2));
				if (selected == null) return false;
				Info = selected;
				return true;
			}
			var mc = SelectOne<MachineInfo>(Program.Viewer.GetMachineInfos(false), x => x.ToDisplayStringWithCountry(" "), ResStr(3));
			if (mc == null) return false;
			New(mc);
			return true;
		}

		/// <summary>A new consultation of the user about the machine.</summary>
		internal void New(MachineInfo mc)
		{
			Info = new ToolConsultingInfo();
			Info.Client.LoginId = LoginUser;
			Info.Client.UserName = LoginUser;
			Info.Mc.McId = mc.McId;
			Info.Mc.McName = mc.Name;
			Info.Mc.Company = mc.Company;
			Info.Mc.Factory = mc.Factory;
			Info.Mc.LineName = mc.LineName;
		}

		private static T SelectOne<T>(List<T> values, Func<T, string> name, string message) where T : class
		{
			using (var form = new KmListSelectForm<T> { Values = values, ValueNameSelector = name, Message = message, Text = Program.Name })
			{
				return form.ShowDialog() == DialogResult.OK ? form.SelectedValue : null;
			}
		}

		#region Updates to the server
		/// <summary>Saves the consultation as it is (e.g. after a tool was added).</summary>
		public void UpdateInfoToServer()
		{
			Info.Validate();
			Info = Service.UpdateToolConsultingInfo(new UpdateToolConsultingInfoArgs { Info = Info }).Info;
		}

		/// <summary>The client asks the maker (the server mails the approval tokens).</summary>
		public void UpdateInfoToServerForRequested()
		{
			Info.Requested = true;
			UpdateInfoToServer();
		}

		/// <summary>The maker starts the consultation.</summary>
		public void UpdateInfoToServerForStarted()
		{
			Info.Started = true;
			UpdateInfoToServer();
		}

		/// <summary>The client ends the consultation (every item tried).</summary>
		public void UpdateInfoToServerForCompleted()
		{
			Info.Completed = true;
			UpdateInfoToServer();
		}

		/// <summary>The maker's proposal of the item is done.</summary>
		public void UpdateInfoToServerForProposal(ToolConsultingItemInfo item)
		{
			item.Proposal.Completed = true;
			UpdateInfoToServer();
		}

		/// <summary>The maker proposes again: the proposal and its trial go to the item's history.</summary>
		public void UpdateInfoToServerForNextProposal(ToolConsultingItemInfo item)
		{
			item.Histories.Add(new ToolConsultingProposalHistory
			{
				Proposal = item.Proposal.CloneAndCast<ToolConsultingProposalInfo>(),
				Trial = item.Trial.CloneAndCast<ToolConsultingTrialInfo>(),
			});
			item.Proposal = new ToolConsultingProposalInfo();
			item.Trial = new ToolConsultingTrialInfo();
			UpdateInfoToServer();
		}

		/// <summary>The client changed the trial of the item.</summary>
		public void UpdateInfoToServerForTrial(ToolConsultingItemInfo item)
		{
			if (item.Trial.State == ToolConsultingTrialState.None) item.Trial.State = ToolConsultingTrialState.Yet;
			UpdateInfoToServer();
		}

		/// <summary>Approves the consultation with the token the server mailed.</summary>
		public void Approve(string token)
		{
			Service.ApproveToolConsultingInfo(token);
			RefreshInfo();
		}

		/// <summary>Reads the consultation again (the other side's changes) and redraws.</summary>
		public void RefreshInfo()
		{
			if (Info.Id.IsNotEmpty()) Info = Service.GetToolConsultingInfo(Info.Id);
			DrawForm();
		}
		#endregion

		/// <summary>Draws the window's page again.</summary>
		public void DrawForm() => Form?.DrawPage();

		/// <summary>Attaches a file: uploads it and gives its record.</summary>
		public ToolConsultingFileInfo AddFile(FileInfo file)
		{
			var info = new ToolConsultingFileInfo(file);
			Service.AddToolConsultingFile(new AddToolConsultingFileArgs { InfoId = Info.Id, FileId = info.Id, FileName = info.Name, Data = File.ReadAllBytes(file.FullName) });
			return info;
		}

		/// <summary>Downloads the attached files into a temporary folder and opens them.</summary>
		public void OpenFile(List<ToolConsultingFileInfo> files)
		{
			foreach (var path in DownloadFiles(files))
			{
				Skin.ExceptionMsg(() => Process.Start(new ProcessStartInfo(path) { UseShellExecute = true }));
			}
		}

		/// <summary>The attached files downloaded (their paths).</summary>
		internal List<string> DownloadFiles(List<ToolConsultingFileInfo> files)
		{
			var dir = Path.Combine(App.TempDir, "ToolConsulting", Info.Id);
			Directory.CreateDirectory(dir);
			var ret = new List<string>();
			foreach (var file in files)
			{
				var data = Service.GetToolConsultingFile(new GetToolConsultingFileArgs { InfoId = Info.Id, FileId = file.Id });
				var path = Path.Combine(dir, file.Name);
				File.WriteAllBytes(path, data);
				ret.Add(path);
			}
			return ret;
		}

		/// <summary>Writes the shortcut that opens this consultation (what the client sends the maker).</summary>
		public void OutputShareConfig()
			=> ShareFileMngLib.OutputShareConfig(new ToolConsultingShareConfig { Id = Info.Id, McIds = { Info.Mc.McId } });

		private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(ConsultingSeq), no);
	}
}
