// Stand-in for the dongle API (Aladdin.HASP) that CHaspLDK.vb calls. There is no dongle and no
// licence service here: Login never answers StatusOk, so the licence check stays in force.
namespace Aladdin.HASP
{
    /// <summary>Answer of a dongle call.</summary>
    public enum HaspStatus
    {
        StatusOk = 0,
        /// <summary>No dongle is attached (what the stand-in always answers).</summary>
        KeyNotFound = 1,
    }

    /// <summary>The licensed feature a session logs in to.</summary>
    public sealed class HaspFeature
    {
        private HaspFeature(int id) { FeatureId = id; }

        public int FeatureId { get; }

        /// <summary>The default feature of a dongle.</summary>
        public static HaspFeature Default { get; } = new HaspFeature(0);
    }

    /// <summary>A session with the dongle for one feature.</summary>
    public class Hasp
    {
        private readonly HaspFeature feature;

        public Hasp(HaspFeature feature) { this.feature = feature; }

        /// <summary>Logs in with the vendor code; no dongle is ever found, whatever the code.</summary>
        public HaspStatus Login(string vendorCode) => HaspStatus.KeyNotFound;
    }
}
