/*
 * Nullable, flat form of a carrier relationship as stored in database rows. FromDataRow reads a
 * DataRow into it, and FromCarrierRelationship flattens a CarrierRelationship. The
 * CarrierRelationship(record) constructor and CheckWarnings consume it. Nullable ints keep "not
 * set" apart from 0, and CheckWarnings flags 0 as a non-preferred way to write "no start" or "no
 * truncation".
 */
using System;
using System.Data;

namespace Elvetix.Contracts.Data.Carrier {
    public class CarrierRelationshipRecord {
        public int? id;
        public string name;
        public string code;
        public string description;
        public int? idSize;
        public int? serviceStart1;
        public int? serviceStart2;
        public string serviceValue1;
        public string serviceValue2;
        public int? truncStart;
        public int? truncEnd;
        /// <summary>
        /// Stored as the integer value of TruncationType, and the CarrierRelationship constructor
        /// casts it back.
        /// </summary>
        public int truncType;

        public static CarrierRelationshipRecord FromDataRow(DataRow dr) {
            var ID = dr["ID"];
            var CarrierName = dr["CarrierName"];
            var CarrierCode = dr["CarrierCode"];
            var ServiceDescription = dr["ServiceDescription"];
            var IDSize = dr["IDSize"];
            var ServiceStart = dr["ServiceStart"];
            // A string column is cast only when it is not DBNull, so a missing value stays null
            // rather than becoming an empty string, which CheckWarnings would report.
            var ServiceValue = (Convert.IsDBNull(dr["ServiceValue"])) ? null : (string)dr["ServiceValue"];
            // The Mask columns feed the second service pattern (serviceStart2 and serviceValue2).
            var MaskStart = dr["MaskStart"];
            var MaskValue = (Convert.IsDBNull(dr["MaskValue"])) ? null : (string)dr["MaskValue"];
            var TruncStart = dr["TruncStart"];
            var TruncEnd = dr["TruncEnd"];
            var TruncType = Convert.ToInt32(dr["TruncType"]);

            // IDSize and TruncType are converted without a DBNull check, so a record read here
            // always has a non-null idSize. The optional start and truncation columns become null
            // when they are DBNull.
            return new CarrierRelationshipRecord {
                id = Convert.ToInt32(ID),
                name = CarrierName.ToString(),
                code = CarrierCode.ToString(),
                description = Convert.ToString(ServiceDescription),
                idSize = Convert.ToInt32(IDSize),
                serviceStart1 = (ServiceStart != null && !Convert.IsDBNull(ServiceStart)) ? new int?(Convert.ToInt32(ServiceStart)) : null,
                serviceValue1 = ServiceValue,
                serviceStart2 = (MaskStart != null && !Convert.IsDBNull(MaskStart))? new int?(Convert.ToInt32(MaskStart)) : null,
                serviceValue2 = MaskValue,
                truncStart = (TruncStart != null && !Convert.IsDBNull(TruncStart) ? new int?(Convert.ToInt32(TruncStart)) : null),
                truncEnd = (TruncEnd != null && !Convert.IsDBNull(TruncEnd) ? new int?(Convert.ToInt32(TruncEnd)) : null),
                truncType = TruncType
            };
        }

        public static CarrierRelationshipRecord FromCarrierRelationship(CarrierRelationship carrierRelationship) {
            CarrierRelationshipRecord record = new CarrierRelationshipRecord();
            record.id = carrierRelationship.Id;
            record.name = carrierRelationship.Name;
            record.code = carrierRelationship.Code;
            record.description = carrierRelationship.Description;

            // IdSize always returns a value, so an any-length relationship is written as -1 rather
            // than null.
            record.idSize = carrierRelationship.IdSize;

            record.serviceStart1 = carrierRelationship.ServicePattern1.Start;
            record.serviceValue1 = carrierRelationship.ServicePattern1.Value;
            record.serviceStart2 = carrierRelationship.ServicePattern2.Start;
            record.serviceValue2 = carrierRelationship.ServicePattern2.Value;

            record.truncStart = carrierRelationship.Truncation.Start;
            record.truncEnd = carrierRelationship.Truncation.End;
            record.truncType = Convert.ToInt32(carrierRelationship.Truncation.Type);

            return record;
        }
    }
}
