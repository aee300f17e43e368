/*
 * Adds two carriers with the same region whose keys differ only in case, and expects the second
 * Add to throw while the collection keeps just the first.
 */
using System;
using Elvetix.Core.Notifications;
using Xunit;

namespace Elvetix.Tests.ElvetixCore
{
    public class CellularCarrierTests
    {
        /// <summary>
        /// Key and Region are set by reflection using their exact property names, so renaming
        /// either property breaks this helper at run time.
        /// </summary>
        static CellularCarrier Carrier(string key, string region)
        {
            var carrier = new CellularCarrier();
            typeof(CellularCarrier).GetProperty("Key").SetValue(carrier, key);
            typeof(CellularCarrier).GetProperty("Region").SetValue(carrier, region);
            return carrier;
        }

        [Fact]
        public void RejectedDuplicateCarrierIsNotKept()
        {
            var carriers = new CellularCarrierCollection();
            var first = Carrier("att", "USA");
            carriers.Add(first);
            Assert.Throws<ArgumentException>(() => carriers.Add(Carrier("ATT", "USA")));
            Assert.Equal(1, carriers.Count);
            // The indexer returns the very instance that was first added.
            Assert.Same(first, carriers["att"]);
        }
    }
}
