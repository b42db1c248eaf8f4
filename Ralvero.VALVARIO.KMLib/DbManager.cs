using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using GalleVio;
using GalleVio.SqlServerModel;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.LoggerLib;
using Ralvero.Valvario.TORDAVEX;
using Ralvero.VALVARIO.KMLib.ToolRelated;

namespace Ralvero.VALVARIO.KMLib
{
	/// <summary>
	/// The viewer's view of the server's machine data: the machine list (kept after the first read),
	/// tool lists and logger settings of a machine, and the work materials.
	/// </summary>
	public class DbManager
	{
		private readonly WebService service;
		private List<MachineInfo> mcCache;

		public DbManager(WebService service)
		{
			this.service = service;
		}

		/// <summary>The tool list read last by <see cref="ReadTools"/>.</summary>
		public Tools ToolInfos { get; private set; } = new Tools();

		public List<WorkMaterialCategory> WorkMaterialCategorys { get; private set; } = new List<WorkMaterialCategory>();

		/// <summary>
		/// The machines the user can see.
		/// </summary>
		/// <param name="reload">read the server again instead of the kept list</param>
		/// <param name="accessableOnly">only machines the user may open (not those whose PC was removed)</param>
		/// <param name="myCompanyOnly">only machines of the user's company</param>
		/// <param name="includeDisabled">include machines switched to disabled (<see cref="MachineInfoKey.IsDisable"/>)</param>
		/// <param name="sort">sort by name</param>
		public List<MachineInfo> GetMcList(bool reload = false, bool accessableOnly = true, bool myCompanyOnly = false,
			bool includeDisabled = false, bool sort = false)
		{
			if (reload || mcCache == null)
			{
				var mine = service.GetMyCompanyMcInfoList().Select(x => x.McId).ToList();
				mcCache = service.GetMcInfoList().Select(x => new MachineInfo(x) { IsMyCompany = mine.Contains(x.McId) }).ToList();
			}
			IEnumerable<MachineInfo> ret = mcCache;
			// A machine whose PC was removed (a disposed one too) has no owner left: nobody opens its data.
			if (accessableOnly) ret = ret.Where(x => x.PcRemovalDate == null);
			if (myCompanyOnly) ret = ret.Where(x => x.IsMyCompany);
			if (includeDisabled == false) ret = ret.Where(x => x.IsDisable == false);
			if (sort) ret = ret.OrderBy(x => x.Name);
			return ret.ToList();
		}

		/// <summary>All machines and the ids of those the user has full access to.</summary>
		public (List<MachineInfo>, List<string>) GetAllMcInfosAndFullAccessMcIds(bool reload, bool myCompanyOnly)
		{
			var all = GetMcList(reload, false, myCompanyOnly);
			return (all, all.Where(x => x.IsMyCompany).Select(x => x.McId).ToList());
		}

		/// <summary>Reads the tool list of a machine into <see cref="ToolInfos"/>; false when it has none.</summary>
		public bool ReadTools(string mcId)
		{
			var tools = new Tools();
			var ok = tools.Read(EditedToolsPath(mcId));
			ToolInfos = tools;
			return ok;
		}

		/// <summary>Where the edited tool list of a machine is kept.</summary>
		public string EditedToolsPath(string mcId)
		{
			var dir = Path.Combine(App.DocPath, "Tools");
			Directory.CreateDirectory(dir);
			return Path.Combine(dir, mcId + ".xml");
		}

		/// <summary>Reads the logger settings of a machine from the server.</summary>
		public (bool, LoggerConfig) ReadLoggerConfig(string mcId)
		{
			try
			{
				var bytes = service.GetLoggerConfig(mcId);
				var config = new LoggerConfig();
				using (var ini = new IniOnMemory())
				{
					ini.FromBytes(bytes);
					return (bytes != null && config.Read(ini), config);
				}
			}
			catch (Exception)
			{
				return (false, null);
			}
		}

		/// <summary>The work materials known to the server.</summary>
		public List<WorkMaterial> GetWorkMaterialList(bool reload)
		{
			if (reload || workMaterials == null)
			{
				workMaterials = service.GetDbWorkMaterials();
				WorkMaterialCategorys = service.GetAllWorkCategory();
			}
			return workMaterials;
		}

		private List<WorkMaterial> workMaterials;
	}
}
