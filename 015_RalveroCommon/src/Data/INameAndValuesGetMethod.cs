namespace Ralvero.Common.Data
{
	/// <summary>A window or setting that can list what it shows as names and values (for a report of the screen).</summary>
	public interface INameAndValuesGetMethod
	{
		KeyValueList<string, string> GetNameAndValues();
	}
}
