/*
 * A serialisable key that names one AI learning result by name, number and ID. The parameterless
 * constructor leaves Name and Id as empty strings rather than null.
 */
using System.Runtime.Serialization;

namespace GalleVio.Ai
{
    /// <summary>AIの学習結果を指すキー(学習結果名・番号・ID)</summary>
    [DataContract]
    public class LearningResultKey
    {
        public LearningResultKey()
        {
        }

        public LearningResultKey(string name, int no, string id)
        {
            Name = name;
            No = no;
            Id = id;
        }

        [DataMember] public string Name { get; set; } = "";
        [DataMember] public int No { get; set; }
        [DataMember] public string Id { get; set; } = "";
    }
}
