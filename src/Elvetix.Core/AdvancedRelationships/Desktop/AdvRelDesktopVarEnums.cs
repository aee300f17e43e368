/*
 * Get and set field identifiers for desktop relationships. Each Field setter folds a block of raw
 * enum numbers into a single ItemVar or HVar field plus a 1-based VarId, and passes any other
 * value through unchanged, leaving VarId as it was.
 */
using Elvetix.Core.Vars;

namespace Elvetix.Core.AdvancedRelationships.Desktop
{
    public class AdvRelsDesktopGetField : ElvetixField<AdvRelsDesktopGetField_ID>
    {
        public AdvRelsDesktopGetField() { }

        public AdvRelsDesktopGetField(AdvRelsDesktopGetField_ID field) : base(field) { }
        public AdvRelsDesktopGetField(AdvRelsDesktopGetField_ID field, int varId) : base(field, varId) { }
        public AdvRelsDesktopGetField(AdvRelsDesktopGetField_ID field, int? varId) : base(field, varId) { }
        public AdvRelsDesktopGetField(string key) : base(key) { }

        public override AdvRelsDesktopGetField_ID Field
        {
            // Reading Field returns the folded value, so a raw 205 set earlier reads back as
            // ItemVar, not 205.
            get { return base.Field; }
            set
            {
                var idVal = (int)value;
                // Raw 200 to 219 become ItemVar with VarId 1 to 20, e.g. 205 gives VarId 6; raw
                // 100 to 109 become HVar with VarId 1 to 10, e.g. 100 gives VarId 1.
                if (idVal >= 200 && idVal <= 219)
                {
                    base.Field = AdvRelsDesktopGetField_ID.ItemVar;
                    VarId = (idVal - 200) + 1;
                }
                else if (idVal >= 100 && idVal <= 109)
                {
                    base.Field = AdvRelsDesktopGetField_ID.HVar;
                    VarId = (idVal - 100) + 1;
                }
                else
                    base.Field = value;
            }
        }
    }

    public class AdvRelsDesktopSetField : ElvetixField<AdvRelsDesktopSetField_ID>
    {
        public AdvRelsDesktopSetField() { }

        public AdvRelsDesktopSetField(AdvRelsDesktopSetField_ID field) : base(field) { }
        public AdvRelsDesktopSetField(AdvRelsDesktopSetField_ID field, int varId) : base(field, varId) { }
        public AdvRelsDesktopSetField(AdvRelsDesktopSetField_ID field, int? varId) : base(field, varId) { }
        public AdvRelsDesktopSetField(string key) : base(key) { }

        public override AdvRelsDesktopSetField_ID Field 
        {
            get { return base.Field; } 
            set 
            {
                var idVal = (int)value;
                // The set enum uses lower blocks: 15 to 34 map to ItemVar with VarId 1 to 20 (34
                // gives 20), and 5 to 14 map to HVar with VarId 1 to 10 (9 gives 5).
                if (idVal >= 15 && idVal <= 34)
                {
                    base.Field = AdvRelsDesktopSetField_ID.ItemVar;
                    VarId = (idVal - 15) + 1;
                }
                else if (idVal >= 5 && idVal <= 14)
                {
                    base.Field = AdvRelsDesktopSetField_ID.HVar;
                    VarId = (idVal - 5) + 1;
                }
                else
                    base.Field = value; 
            } 
        }
    }
}
