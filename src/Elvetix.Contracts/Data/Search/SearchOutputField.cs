/*
 * A search output field built on IntraField over SearchOutputFields. It applies the same range
 * mapping as SearchFilterField to the output enum: a member inside an item, history or asset
 * variable range becomes the matching generic variable field with a 1-based VarId.
 */
using System.Runtime.Serialization;
using System.ServiceModel;
using Elvetix.Core.Vars;

namespace Elvetix.Contracts.Data.Search
{
    [DataContract]
    public class SearchOutputField : IntraField<SearchOutputFields>
    {
        public SearchOutputField()
            : base()
        { }
        public SearchOutputField(string keyString)
            : base(keyString)
        { }
        public SearchOutputField(SearchOutputFields field, int varId)
            : base(field, varId)
        { }
        public SearchOutputField(SearchOutputFields field)
            : base(field)
        { }
        public SearchOutputField(SearchOutputField field)
            : base(field)
        { }
        /// <summary>
        /// The getter returns whatever the setter stored, which is the generic variable field for
        /// any member inside one of the ranges.
        /// </summary>
        public override SearchOutputFields Field
        {
            get
            {
                return base.Field;
            }
            set
            {
                // Set variable ID if the field is one of the variable fields
                if ((value >= SearchOutputFields.FIRST_ITEM_VAR_FIELD) && (value <= SearchOutputFields.LAST_ITEM_VAR_FIELD))
                {
                    // VarId counts from 1 within the range. For example, FIRST_ITEM_VAR_FIELD
                    // gives ItemVar with VarId 1, and the next member gives VarId 2.
                    base.Field = SearchOutputFields.ItemVar;
                    base.VarId = (int)value - (int)SearchOutputFields.FIRST_ITEM_VAR_FIELD + 1;
                }
                else if ((value >= SearchOutputFields.FIRST_HIST_VAR_FIELD) && (value <= SearchOutputFields.LAST_HIST_VAR_FIELD))
                {
                    base.Field = SearchOutputFields.HistVar;
                    base.VarId = (int)value - (int)SearchOutputFields.FIRST_HIST_VAR_FIELD + 1;
                }
                else if ((value >= SearchOutputFields.FIRST_ASSET_VAR_FIELD) && (value <= SearchOutputFields.LAST_ASSET_VAR_FIELD))
                {
                    base.Field = SearchOutputFields.OwnerRecipVar;
                    base.VarId = (int)value - (int)SearchOutputFields.FIRST_ASSET_VAR_FIELD + 1;
                }
                else
                {
                    // Members outside every range pass through unchanged, and VarId keeps whatever
                    // it held before.
                    base.Field = value;
                }
            }
        }
    }
}
