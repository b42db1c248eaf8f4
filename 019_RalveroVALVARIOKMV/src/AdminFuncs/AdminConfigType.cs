namespace Ralvero.VALVARIO.KMV.AdminFuncs
{
	/// <summary>The operation settings an administrator edits.</summary>
	public enum AdminConfigType
	{
		AdminAccount,
		GlobalIpConfig,
		EventHub,
		ToolsUnited,
	}
}
