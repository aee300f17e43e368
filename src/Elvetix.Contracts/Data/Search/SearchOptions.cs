/*
 * Paging, ordering and type options for a search. A new instance asks for at most 200 records
 * starting at row 1, with typed variable columns off and no ordering clauses.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.ServiceModel;

namespace Elvetix.Contracts.Data.Search
{
    [DataContract]
    public class SearchOptions
    {
        /// <summary>
        /// Named sentinels: -1 for no record limit, and 1 as the first row, so row numbering starts
        /// at 1.
        /// </summary>
        public const int MAXNUMRETURNRECORDS_UNLIMITED = -1;
        public const int STARTROWINDEX_BEGINNING = 1;

        /// <summary>
        /// AssetSearchType is left at its enum default, and OrderByClauses stays null.
        /// </summary>
        public SearchOptions()
        {
            MaxNumReturnRecords = 200;
            StartRowIndex = STARTROWINDEX_BEGINNING;
            UseTypedVarColumn = false;
        }

        [DataMember]
        public AssetSearchType AssetSearchType
        {
            get;
            set;
        }

        [DataMember]
        public int MaxNumReturnRecords
        {
            get;
            set;
        }

        [DataMember]
        public int StartRowIndex
        {
            get;
            set;
        }

        [DataMember]
        public bool UseTypedVarColumn
        {
            get;
            set;
        }

        /// <summary>
        /// Maps each output field to an integer. It is null unless the caller assigns a dictionary.
        /// </summary>
        [DataMember]
        public System.Collections.Generic.IDictionary<SearchOutputField, int> OrderByClauses
        {
            get;
            set;
        }
    }
}
