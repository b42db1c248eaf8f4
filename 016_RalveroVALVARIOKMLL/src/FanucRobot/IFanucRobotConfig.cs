namespace Ralvero.VALVARIO.KMLL.FanucRobot
{
    /// <summary>
    /// Settings of one robot connection, handed to Robot.Init by the program that owns the robot's settings.
    /// </summary>
    public interface IFanucRobotConfig
    {
        /// <summary>Simulates the robot: no socket is opened, values come from DebugKeys or at random.</summary>
        bool IsDebug { get; }
        /// <summary>Address of the controller (ping, FRRJIf and FTP).</summary>
        string IpAddress { get; }
        /// <summary>FRRJIf port; 0 or less keeps the library's own.</summary>
        int Port { get; }
        RobotVersionType RobotVersion { get; }
        /// <summary>Reads the program list and listing from the library's resources instead of FTP.</summary>
        bool FtpDebug { get; }
        RobotPartsNoConfig RobotPartsNoConfig { get; }
        /// <summary>Folder the FTP downloads are saved to.</summary>
        string FtpTempDir { get; }
    }

    /// <summary>Controller software version, relative to 7DA4 (decides the user frame read for CurPosU1).</summary>
    public enum RobotVersionType
    {
        Earlier7DA4,
        Equals7DA4,
        Later7DA4,
    }

    /// <summary>Kind of register the part number is read from: R[] or SR[].</summary>
    public enum RobotRegisterType
    {
        Number,
        String,
    }

    /// <summary>State of a robot program (task state 0, 1, 2).</summary>
    public enum ProgramExecType
    {
        ExecEnd,
        Pause,
        Executing,
    }
}
