using System;
using GalleVio;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMV.ConfigFuncs
{
	/// <summary>The agreement to the terms of use, as the server records it.</summary>
	public static class TermsFormSeq
	{
		/// <summary>Sends the user's last agreement to the server (nothing before a first agreement).</summary>
		public static void SendTermsAgreement()
		{
			if (Program.Service.IsConnected.Not()) return;
			var date = Program.EditedConfig.TermsAgreementDate;
			if (date == DateTimeOffset.MinValue) return;
			Skin.ExceptionLog(() => Program.Service.AgreeTerms(new TermsAgreementInfo
			{
				AgreementDate = date,
				ViewerId = Program.Config.ViewerId,
			}));
		}
	}
}
