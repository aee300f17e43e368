using System.Collections.Generic;
using System.Linq;

namespace Elvetix.Contracts.Data.Carrier {
    public static class CarrierRelationHelper {
        /// <summary>
        /// True when any of the relationships matches the value.
        /// </summary>
        public static bool HasMatch(IEnumerable<CarrierRelationship> relationships, string value) {
            return relationships.Any(r => r.IsMatch(value).Success);
        }
    }
}
