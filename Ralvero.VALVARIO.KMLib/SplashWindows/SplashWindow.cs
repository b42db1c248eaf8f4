namespace Ralvero.VALVARIO.KMLib.SplashWindows
{
	/// <summary>The window shown while a long job runs; whether it carries the maker's logo.</summary>
	public static class SplashWindow
	{
		public static bool LogoVisible { get; set; } = true;
	}
}
