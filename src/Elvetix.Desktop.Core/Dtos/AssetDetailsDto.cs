/*
 * Holds one asset's identifier, profile number, integer-keyed variable map and its history
 * records.
 */
using System.Collections.Generic;

namespace Elvetix.Desktop.Core.Dtos
{
    public class AssetDetailsDto
    {
        public string AssetId { get; set; }

        public int ProfileId { get; set; }

        public Dictionary<int, object> ItemVars { get; set; }

        public IEnumerable<AssetHistoryDetailsDto> History { get; set; }

        /// <summary>
        /// Display text is just AssetId.
        /// </summary>
        public override string ToString() => AssetId;
    }
}
