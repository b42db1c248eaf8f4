using System;
using System.Collections.Generic;
using System.Linq;
using GalleVio;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;

namespace Ralvero.VALVARIO.KMV.Configs
{
	/// <summary>
	/// The user's part of the viewer settings: the last sign-in, the personal information sent with
	/// PC authentication, the language and the apps used lately.
	/// </summary>
	public class AppConfig : ConfigBase
	{
		/// <summary>How many recently used apps are kept.</summary>
		public const int UsageHistoryMax = 10;

		public string Language { get; set; } = "JP";
		public string LastLoginId { get; set; } = "";
		public string LastTarget { get; set; } = "";

		/// <summary>The saved password (kept encrypted in the ini file).</summary>
		public string LastPasswd { get; set; } = "";

		/// <summary>What the server handed back at the last PC authentication.</summary>
		public string EncryptedPcAuthenticationInfo { get; set; } = "";

		public string CompanyName { get; set; } = "";
		public string UserCompanyName { get; set; } = "";
		public string PersonalName { get; set; } = "";
		public string Place { get; set; } = "";
		public string Department { get; set; } = "";
		public string Group { get; set; } = "";
		public string Division { get; set; } = "";
		public string UserMailAddress { get; set; } = "";

		/// <summary>The part of the mail address before '@'.</summary>
		public string UserMailAddressLocalPart => UserMailAddress.Split('@')[0];

		public bool EnableAutoDisplaySoftKey { get; set; }

		/// <summary>Seconds between the automatic refreshes of graphs.</summary>
		public int GraphUpdateSpan { get; set; } = 60;

		/// <summary>Menu ids of the apps used lately, newest first.</summary>
		public List<string> UsageHistory { get; set; } = new List<string>();

		private IniFlow<AppConfig> CreateFlow()
		{
			var f = new IniFlow<AppConfig>(this);
			f.Add(x => x.Language, "JP");
			f.Add(x => x.LastLoginId, "");
			f.Add(x => x.LastTarget, "");
			f.AddCrypto(x => x.LastPasswd, "");
			f.Add(x => x.EncryptedPcAuthenticationInfo, "");
			f.Add(x => x.CompanyName, "");
			f.Add(x => x.UserCompanyName, "");
			f.Add(x => x.PersonalName, "");
			f.Add(x => x.Place, "");
			f.Add(x => x.Department, "");
			f.Add(x => x.Group, "");
			f.Add(x => x.Division, "");
			f.Add(x => x.UserMailAddress, "");
			f.Add(x => x.EnableAutoDisplaySoftKey, false);
			f.Add(x => x.GraphUpdateSpan, 60);
			f.Add(x => x.UsageHistory, new List<string>());
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);

		public void SetPasswd(string passwd) => LastPasswd = passwd ?? "";

		/// <summary>True while a personal information item that PC authentication needs is empty.</summary>
		public bool UserInfoHasEmpty()
			=> new[] { PersonalName, UserCompanyName, UserMailAddress }.Any(string.IsNullOrWhiteSpace);

		public void CopyPersonalInfoFrom(AppConfig src)
		{
			PersonalName = src.PersonalName;
			Place = src.Place;
			Department = src.Department;
			Group = src.Group;
			Division = src.Division;
			UserCompanyName = src.UserCompanyName;
			UserMailAddress = src.UserMailAddress;
		}

		public void CopyPersonalInfoFrom(PersonalInfo src)
		{
			Place = src.Place ?? "";
			Department = src.Department ?? "";
			Group = src.Group ?? "";
			Division = src.Division ?? "";
			UserCompanyName = src.Company ?? "";
			UserMailAddress = src.UserMailAddress ?? "";
		}

		/// <summary>Drops history entries whose app no longer exists.</summary>
		public void ValidateHistory(List<string> validIds)
		{
			UsageHistory.RemoveAll(x => validIds.Contains(x) == false);
			Validate();
		}

		/// <summary>Keeps each app once in the history, at most <see cref="UsageHistoryMax"/>.</summary>
		public override void Validate()
		{
			// In place: the app menu shows this list as it was handed to it.
			var history = UsageHistory.Where(x => string.IsNullOrEmpty(x) == false).Distinct().Take(UsageHistoryMax).ToList();
			UsageHistory.Clear();
			UsageHistory.AddRange(history);
			if (Language != ResStringLanguage.Japanese && Language != ResStringLanguage.English)
			{
				Language = ResStringLanguage.Japanese;
			}
		}

		/// <summary>Checks what the user entered; throws with the reason when an item is missing.</summary>
		public void ValidateAll()
		{
			Validate();
			if (string.IsNullOrWhiteSpace(PersonalName)) throw new InvalidOperationException(Program.ResStr.Get(nameof(AppConfig), 1));
			if (string.IsNullOrWhiteSpace(UserCompanyName)) throw new InvalidOperationException(Program.ResStr.Get(nameof(AppConfig), 2));
			if (MailAddressHelper.IsValid(UserMailAddress) == false) throw new InvalidOperationException(Program.ResStr.Get(nameof(AppConfig), 3));
		}
	}

	internal static class ResStringLanguage
	{
		public const string Japanese = Ralvero.Common.ResString.Japanese;
		public const string English = Ralvero.Common.ResString.English;
	}

	public static class PersonalInfoMixIn
	{
		/// <summary>Fills a server-side personal information record from the user's settings.</summary>
		public static void CopyPersonalInfoFrom(this PersonalInfo dest, AppConfig src)
		{
			dest.Place = src.Place;
			dest.Department = src.Department;
			dest.Group = src.Group;
			dest.Division = src.Division;
			dest.Company = src.UserCompanyName;
			dest.UserMailAddress = src.UserMailAddress;
		}
	}
}
