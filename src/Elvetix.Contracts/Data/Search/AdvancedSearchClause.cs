/*
 * Models one condition of an advanced search: a field, a comparison and a value, joined to the
 * previous clause by a logical operator and grouped with parenthesis counts. The shorter
 * constructors chain into the full one, defaulting the operator to And, both parenthesis counts to
 * 0 and the column filter flag to false. The copy constructor supports the deep copy done by
 * AdvancedSearchCriteria. The value passes through a property that turns DBNull into null, but
 * serialization reads and writes the backing field directly.
 */
using System;
using System.Diagnostics.Contracts;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Search
{
    [DataContract]
    public class AdvancedSearchClause
    {
        //need empty constructor for xml serialization to read data into the class without having to provide whole constructor
        public AdvancedSearchClause() {}
        
        /// <summary>
        /// Copies every member of another clause. The copy constructor throws
        /// NotImplementedException when the value is an array, so cloning a criteria whose clauses
        /// hold arrays fails here.
        /// </summary>
        public AdvancedSearchClause(AdvancedSearchClause searchClause)
        {
            LeftParentheses = searchClause.LeftParentheses;
            RightParentheses = searchClause.RightParentheses;
            Field = searchClause.Field;

            // A null value is skipped, so the copy's value stays null.
            if (searchClause.Value != null)
            {
                if (searchClause.Value.GetType().IsArray) throw new NotImplementedException("Cannot copy the array type.  This needs to be implemented");
                // The copy refers to the same value object as the source, so a mutable value is
                // shared between both clauses.
                Value = searchClause.Value;
            }
            
            ColumnFilter = searchClause.ColumnFilter;
            ComparisonType = searchClause.ComparisonType;
            LogicalOperator = searchClause.LogicalOperator;
        }

        public AdvancedSearchClause(SearchLogicalOperator logOp, int leftParenthesis, SearchFilterField field, SearchComparisonType compType, object value, int rightParenthesis, bool columnFilter = false)
        {
            LogicalOperator = logOp;
            LeftParentheses = leftParenthesis;
            Field = field;
            ComparisonType = compType;
            Value = value;
            RightParentheses = rightParenthesis;
            ColumnFilter = columnFilter;
        }

        /// <summary>
        /// Equivalent to the full constructor with 0 parentheses on each side and no column filter.
        /// </summary>
        public AdvancedSearchClause(SearchLogicalOperator logOp, SearchFilterField field, SearchComparisonType compType, object value) : this(logOp, 0, field, compType, value, 0, false) { }

        public AdvancedSearchClause(SearchFilterField field, SearchComparisonType compType, object value) : this(SearchLogicalOperator.And, field, compType, value) { }

        /// <summary>
        /// Like the three-argument form, but lets the caller set the column filter flag.
        /// </summary>
        public AdvancedSearchClause(SearchFilterField field, SearchComparisonType compType, object value, Boolean columnFilter) : this(SearchLogicalOperator.And, 0, field, compType, value, 0, columnFilter) { }

        /// <summary>
        /// Parenthesis counts open and close groups around this clause; for example, a value of 2
        /// opens two nested groups before the condition.
        /// </summary>
        [DataMember]
        public int LeftParentheses { get; set; }

        [DataMember]
        public int RightParentheses { get; set; }

        [DataMember]
        public SearchFilterField Field { get; set; }
                
        /// <summary>
        /// The data contract exposes this field under the name "Value", so the setter's DBNull
        /// check does not run on values read back through serialization.
        /// </summary>
        [DataMember(Name="Value")]
        internal object _value;
        public Object Value
        {
            get
            {
                return _value;
            }
            set
            {
                // Callers may pass DBNull.Value from database rows, and it is normalized here so
                // that readers only ever need to test for null.
                if (Convert.IsDBNull(value)) value = null; //Do conversion.  We store null, but we may receive the DBNull type
                _value = value;
            }
        }
        
        [DataMember]
        public SearchComparisonType ComparisonType { get; set; }

        [DataMember]
        public SearchLogicalOperator LogicalOperator { get; set; }

        [DataMember]
        public bool ColumnFilter { get; set; }
    }
}
