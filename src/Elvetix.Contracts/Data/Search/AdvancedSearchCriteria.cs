/*
 * Provides search criteria built from a list of advanced clauses and a list of business-minute
 * columns, and reports its type as Advanced. Its copy constructor deep-copies both arrays through
 * the base class helpers.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Search
{
    [DataContract]
    [ObjectVersion(1, 2)]
    public class AdvancedSearchCriteria : SearchCriteria
    {
        public AdvancedSearchCriteria ()
        {
            // Starts the columns as an empty array rather than null, while SearchClauses starts
            // null.
            BusinessMinutesColumns = new BusinessMinutesColumn[0];
        }

        /// <summary>
        /// CopyArray clones each clause and column through its copy constructor, so a clause
        /// holding an array value throws here; null arrays stay null.
        /// </summary>
        public AdvancedSearchCriteria(AdvancedSearchCriteria searchCriteria) : base(searchCriteria)
        {
            SearchClauses = CopyArray<AdvancedSearchClause>(searchCriteria.SearchClauses);
            BusinessMinutesColumns = CopyArray<BusinessMinutesColumn>(searchCriteria.BusinessMinutesColumns);
        }

        public override SearchType Type
        {
            get { return SearchType.Advanced; }
        }

        [DataMember]
        public AdvancedSearchClause[] SearchClauses { get; set; }

        [DataMember]
        public BusinessMinutesColumn[] BusinessMinutesColumns { get; set; }
    }
}
