/*
 * Data contract pairing a machine id with the latitude and longitude of its map pin.
 */
using System.Runtime.Serialization;

namespace GalleVio.Mobile
{
    /// <summary>設備のピン(地図上の位置)</summary>
    [DataContract]
    public class PinState
    {
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public double Latitude { get; set; }
        [DataMember] public double Longitude { get; set; }
    }
}
