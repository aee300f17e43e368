/*
 * A search filter field built on IntraField over SearchFilterFields. Its Field setter turns any
 * enum member inside one of three numbered variable ranges into a generic variable field plus a
 * 1-based VarId. Values outside those ranges are stored as given.
 */
using System.Runtime.Serialization;
using System.ServiceModel;
using Elvetix.Core.Vars;

namespace Elvetix.Contracts.Data.Search
{
    [DataContract]
    public class SearchFilterField : IntraField<SearchFilterFields>
    {
        public SearchFilterField()
            : base()
        { }
        public SearchFilterField(string keyString)
            : base(keyString)
        { }
        public SearchFilterField(SearchFilterFields field, int varId)
            : base(field, varId)
        { }
        public SearchFilterField(SearchFilterFields field)
            : base(field)
        { }
        public SearchFilterField(SearchFilterField field)
            : base(field)
        { }
        /// <summary>
        /// Setting a member inside a range stores the generic field, not the member passed in, so
        /// reading Field afterwards may not return the value just assigned.
        /// </summary>
        public override SearchFilterFields Field
        {
            get
            {
                return base.Field;
            }

            set
            {
                // The offset from the start of the range, plus one, gives VarId. For example,
                // FIRST_ITEM_VAR_FIELD + 2 stores ItemVar with VarId 3, and the first member of a
                // range gives VarId 1.
                if ((((value >= SearchFilterFields.FIRST_ITEM_VAR_FIELD)) && ((value <= SearchFilterFields.LAST_ITEM_VAR_FIELD))))
                {
                    base.Field = SearchFilterFields.ItemVar;
                    base.VarId = ((int)(value)) - ((int)(SearchFilterFields.FIRST_ITEM_VAR_FIELD)) + 1;
                }
                else if ((((value >= SearchFilterFields.FIRST_HIST_VAR_FIELD)) && ((value <= SearchFilterFields.LAST_HIST_VAR_FIELD))))
                {
                    base.Field = SearchFilterFields.HistVar;
                    base.VarId = ((int)(value)) - ((int)(SearchFilterFields.FIRST_HIST_VAR_FIELD)) + 1;
                }
                else if ((((value >= SearchFilterFields.FIRST_ASSET_VAR_FIELD)) && ((value <= SearchFilterFields.LAST_ASSET_VAR_FIELD))))
                {
                    base.Field = SearchFilterFields.OwnerRecipVar;
                    base.VarId = ((int)(value)) - ((int)(SearchFilterFields.FIRST_ASSET_VAR_FIELD)) + 1;
                }
                else
                {
                    // Any value outside the three ranges is stored unchanged, and VarId is not
                    // touched here.
                    base.Field = value;
                }
            }
        }
    }
}
