/*
 * Extends basic criteria with a date range, status, carrier and profile selections, name fields
 * and three dictionaries of search values keyed by integer id, and reports its type as General.
 * The default constructor makes all three dictionaries non-null, because they have private
 * setters, and sets the recipient mode to owner-or-destination. The copy constructor rebuilds the
 * date range according to its concrete class and copies arrays and dictionaries through the base
 * class helpers. The date range is tagged with a JSON converter so that its concrete class can be
 * written and read back.
 */
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Search
{
    [DataContract]
    [ObjectVersion(1, 1)]
    public class GeneralSearchCriteria : BasicSearchCriteria
    {
        /// <summary>
        /// Callers cannot assign these dictionaries, only add to them, so they must exist from
        /// construction.
        /// </summary>
        public GeneralSearchCriteria()
        {
            this.ItemVars = new Dictionary<Int32, SearchValue>();
            this.HistoryVars = new Dictionary<Int32, SearchValue>();
            this.OwnerRecipVars = new Dictionary<Int32, SearchValue>();

            this.RecipSearchType = RecipientSearchType.OwnerOrDestination; //Default
        }

        /// <summary>
        /// Runs the basic copy first, which copies the asset and owner fields and the output
        /// fields, then copies the general fields.
        /// </summary>
        public GeneralSearchCriteria(GeneralSearchCriteria searchCriteria)
            : base(searchCriteria)
        {
            if(searchCriteria.DateRange != null)
            {
                // The range is rebuilt through the copy constructor of its concrete class; any
                // other subclass of SearchDateRangeBase throws ArgumentException.
                if (searchCriteria.DateRange is TimespanRange)
                    DateRange = new TimespanRange((TimespanRange)searchCriteria.DateRange);
                else if (searchCriteria.DateRange is SearchDateRange)
                    DateRange = new SearchDateRange((SearchDateRange)searchCriteria.DateRange);
                else
                    throw new ArgumentException("Invalid Search Date Range: " + searchCriteria.DateRange.GetType().ToString());
            }

            ParentId = searchCriteria.ParentId;
            // CopyValue on strings falls through to ICloneable, which gives back the same
            // immutable instance, so only the array itself is new.
            Statuses = CopyArray<string>(searchCriteria.Statuses);
            InvertStatusSelection = searchCriteria.InvertStatusSelection;

            Carriers = CopyArray<string>(searchCriteria.Carriers);
            InvertCarrierSelection = searchCriteria.InvertCarrierSelection;

            CurrentName = searchCriteria.CurrentName;
            CurrentId = searchCriteria.CurrentId;
            DestinationName = searchCriteria.DestinationName;
            RecipSearchType = searchCriteria.RecipSearchType;

            // Int32 keys are copied by value; each SearchValue is copied by a constructor or Clone
            // if it has one, and otherwise shared.
            ItemVars = CopyDictionary<Int32, SearchValue>(searchCriteria.ItemVars);
            HistoryVars = CopyDictionary<Int32, SearchValue>(searchCriteria.HistoryVars);
            OwnerRecipVars = CopyDictionary<Int32, SearchValue>(searchCriteria.OwnerRecipVars);
        }

        public override SearchType Type
        {
            get { return SearchType.General; }
        }

        /// <summary>
        /// The converter writes a "$type" tag with the range, so the abstract property can be read
        /// back as SearchDateRange or TimespanRange.
        /// </summary>
        [DataMember]
        [Newtonsoft.Json.JsonConverter(typeof(SearchDateRangeJsonConverter))]
        public SearchDateRangeBase DateRange { get; set; }
        
        [DataMember]
        public SearchDateRangeBase FirstScanDateRange { get; set; }

        [DataMember]
        public String[] ProfileIDs { get; set; }

        [DataMember]
        public Boolean InvertProfileSelection { get; set; }

        [DataMember]
        public string ParentId { get; set; }

        [DataMember]
        public String[] Statuses { get; set; }

        [DataMember]
        public Boolean InvertStatusSelection { get; set; }

        [DataMember]
        public String[] Carriers { get; set; }

        [DataMember]
        public Boolean InvertCarrierSelection { get; set; }

        [DataMember]
        public string CurrentName { get; set; }

        [DataMember]
        public string CurrentId { get; set; }

        [DataMember]
        public string DestinationName { get; set; }

        /// <summary>
        /// The private setter lets a data-contract serializer fill the property while callers can
        /// only change its contents.
        /// </summary>
        [DataMember]
        public Dictionary<Int32, SearchValue> ItemVars { get; private set; }

        [DataMember]
        public Dictionary<Int32, SearchValue> HistoryVars { get; private set; }

        [DataMember]
        public Dictionary<Int32, SearchValue> OwnerRecipVars { get; private set; }
    }
}
