/*
 * Holds one history record of an asset as plain settable properties: identifiers, client and
 * carrier details, status, optional scan date and coordinates, signature, photo and location
 * links, attachments and an integer-keyed variable map.
 */
using System;
using System.Collections.Generic;

namespace Elvetix.Desktop.Core.Dtos
{
    public class AssetHistoryDetailsDto
    {
        /// <summary>
        /// Nullable, so a record may carry no Id yet.
        /// </summary>
        public int? Id { get; set; }

        public string AssetId { get; set; }

        public Dictionary<int, object> HistoryVars { get; set; }

        public string OriginalAssetId { get; set; }

        public string CurrentId { get; set; }

        public string DestinationId { get; set; }

        public string OwnerId { get; set; }

        public string IntraUsername { get; set; }

        public string ClientName { get; set; }

        public int? ClientId { get; set; }

        public DateTime? ScanDate { get; set; }

        public string ExternalCarrier { get; set; }

        public string ExternalCarrierCode { get; set; }

        public string Status { get; set; }

        public string ParentId { get; set; }

        public string SignatureId { get; set; }

        public string PhotoId { get; set; }

        public string ManifestId { get; set; }

        /// <summary>
        /// Latitude and Longitude are separate nullables, so either may be absent on its own.
        /// </summary>
        public double? Latitude { get; set; }

        public double? Longitude { get; set; }

        public string SignatureLink { get; set; }

        public string PhotoLink { get; set; }

        public string LocationLink { get; set; }

        /// <summary>
        /// Each attachment uses the same shape as AssetFileDto.
        /// </summary>
        public IEnumerable<AssetFileDto> Attachments { get; set; }
    }
}
