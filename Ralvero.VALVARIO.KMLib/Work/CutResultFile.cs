using System;

namespace Ralvero.VALVARIO.KMLib.Work
{
	/// <summary>Where the server keeps the files of a cut result (the run's folder and its quality data).</summary>
	public static class CutResultFile
	{
		/// <summary>The run's folder: "{mcId}/CutResult/{begin yyyyMMddHHmmss}".</summary>
		public static string GetRootDir(string mcId, DateTime beginDate) => CutResultFileReader.GetDir(mcId, beginDate);

		/// <summary>The quality data of the run: its "QualityData" folder.</summary>
		public static string GetQualityDataPath(string mcId, DateTime beginDate) => GetRootDir(mcId, beginDate) + "/QualityData";
	}
}
