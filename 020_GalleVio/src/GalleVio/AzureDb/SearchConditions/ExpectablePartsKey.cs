/*
 * Identifies a record by country, company, factory and user ID. Equality, hashing and both
 * operators compare only the plain concatenation All, so keys whose parts join to the same string
 * are equal.
 */
using Ralvero.Common.Data;

namespace GalleVio.AzureDb.SearchConditions
{
    public class ExpectablePartsKey : System.IEquatable<ExpectablePartsKey>
    {
        public string Country { get; set; }
        public string Company { get; set; }
        public string Factory { get; set; }
        public string UserId { get; set; }

        public string CountryCompanyFactory
            => Country + Company + Factory;

        public string All
            => CountryCompanyFactory + UserId;

        public bool Equals(ExpectablePartsKey key)
            => All == key?.All;

        public override bool Equals(object obj)
            => this == obj as ExpectablePartsKey;

        public override int GetHashCode()
            => All.GetHashCode();

        /// <summary>
        /// A null left side equals only a null right side; otherwise Equals compares the two All
        /// strings.
        /// </summary>
        public static bool operator ==(ExpectablePartsKey c1, ExpectablePartsKey c2)
            => c1?.Equals(c2) ?? ReferenceEquals(c2, null);

        public static bool operator !=(ExpectablePartsKey c1, ExpectablePartsKey c2)
            => !(c1 == c2);
    }
}
