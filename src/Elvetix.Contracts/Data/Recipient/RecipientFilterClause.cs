/*
 * One serializable condition in a recipient filter. It holds the field to test, the comparison,
 * the value to compare against, counts of opening and closing parentheses, and the logical
 * operator that joins it to other clauses. Clauses start with no parentheses and an And operator
 * unless the caller changes them.
 */
using System.Runtime.Serialization;
using System.ServiceModel;
using Elvetix.Contracts.Data.Search;

namespace Elvetix.Contracts.Data.Recipient
{
    [DataContract]
    public class RecipientFilterClause
    {
        /// <summary>
        /// The parenthesis members are integers, not flags, and both start at 0. The joining
        /// operator defaults to And, so a clause built without further setup is combined with And.
        /// </summary>
        public RecipientFilterClause()
        {
            HasLeftParenthesis = 0;
            HasRightParenthesis = 0;
            LogicalOperator = SearchLogicalOperator.And;
        }

        /// <summary>
        /// Chains to the parameterless constructor first, so a clause built this way also gets zero
        /// parentheses and the And operator before its field, comparison and value are set.
        /// </summary>
        public RecipientFilterClause(RecipientFilterField field, SearchComparisonType comparisonType, string filterValue)
            : this()
        {
            this.Field = field;
            this.ComparisonType = comparisonType;
            this.FilterValue = filterValue;
        }

        [DataMember]
        public RecipientFilterField Field
        {
            get;
            set;
        }

        [DataMember]
        public SearchComparisonType ComparisonType
        {
            get;
            set;
        }

        [DataMember]
        public string FilterValue
        {
            get;
            set;
        }

        [DataMember]
        public int HasLeftParenthesis
        {
            get;
            set;
        }

        [DataMember]
        public int HasRightParenthesis
        {
            get;
            set;
        }

        [DataMember]
        public SearchLogicalOperator LogicalOperator
        {
            get;
            set;
        }
    }
}
