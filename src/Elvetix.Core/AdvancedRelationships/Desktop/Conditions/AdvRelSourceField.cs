/*
 * Names the desktop source field a condition watches; its Field setter folds raw 1 to 20 into
 * ItemVar and 201 to 210 into HVar, each with a 1-based VarId.
 */
using System.Windows.Forms;

using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.Vars;

namespace Elvetix.Core.AdvancedRelationships.Desktop.Conditions
{
    public class AdvRelSourceField : ElvetixField<AdvRelSourceFields>
    {
        public AdvRelSourceField() { }

        public AdvRelSourceField(AdvRelSourceFields field) : base(field) { }
        public AdvRelSourceField(AdvRelSourceFields field, int varId) : base(field, varId) { }
        public AdvRelSourceField(string key) : base(key) { }

        public override AdvRelSourceFields Field
        {
            get { return base.Field; }
            set
            {
                var idVal = (int)value;
                if (idVal >= 1 && idVal <= 20)
                {
                    base.Field = AdvRelSourceFields.ItemVar;
                    // (idVal - 1) + 1 is idVal itself, so raw 7 gives VarId 7.
                    VarId = (idVal - 1) + 1;
                }
                else if (idVal >= 201 && idVal <= 210)
                {
                    base.Field = AdvRelSourceFields.HVar;
                    // Raw 203 gives HVar with VarId 3; values outside both ranges are kept and
                    // VarId is not set.
                    VarId = (idVal - 201) + 1;
                }
                else
                    base.Field = value;
            }
        }
    }
}
