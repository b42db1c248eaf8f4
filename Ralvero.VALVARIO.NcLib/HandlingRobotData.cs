namespace Ralvero.VALVARIO.NcLib
{
    /// <summary>
    /// Position of a handling robot: the hand in the world frame and in the user frame, with the
    /// additional axes 1 to 3 (X, Y, Z, W, P, R as the robot reports them).
    /// </summary>
    public class HandlingRobotData
    {
        public float WorldX { get; set; }
        public float WorldY { get; set; }
        public float WorldZ { get; set; }
        public float WorldW { get; set; }
        public float WorldP { get; set; }
        public float WorldR { get; set; }
        public float World1 { get; set; }
        public float World2 { get; set; }
        public float World3 { get; set; }
        public float UserX { get; set; }
        public float UserY { get; set; }
        public float UserZ { get; set; }
        public float UserW { get; set; }
        public float UserP { get; set; }
        public float UserR { get; set; }
        public float User1 { get; set; }
        public float User2 { get; set; }
        public float User3 { get; set; }
    }
}
