/*
 * Fixed FANUC robot configuration: debug off, empty IP address and FTP directory, port 0, version
 * Earlier7DA4 and default parts numbering.
 */
using System.CodeDom.Compiler;
using System.Diagnostics.CodeAnalysis;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLL.FanucRobot
{
	public class FanucRobotConfigNull : IFanucRobotConfig
	{
		public bool IsDebug => false;
		public string IpAddress => "";
		public int Port => 0;
		public RobotVersionType RobotVersion => RobotVersionType.Earlier7DA4;
		public bool FtpDebug => false;
		/// <summary>
		/// Each read creates a new RobotPartsNoConfig instance.
		/// </summary>
		public RobotPartsNoConfig RobotPartsNoConfig => new RobotPartsNoConfig();
		public string FtpTempDir => "";

		public FanucRobotConfigNull()
		{
		}
	}
}
