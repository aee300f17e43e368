/*
 * Serializes ElvetixField values that hold a grid column and a var id, then deserializes each into
 * a new field and checks that both parts survive. One field uses the raw value 57 cast to the
 * enum.
 */
using Elvetix.Core.AdvancedRelationships.ActionType;
using Elvetix.Core.Vars;
using Xunit;

namespace Elvetix.Tests.ElvetixCore
{
    public class ElvetixFieldTests
    {
        [Fact]
        public void FieldWithVarIdSerializesAndParsesBack()
        {
            foreach (var field in new[] { new ElvetixField<GridFilterColumn>((GridFilterColumn)57, 12), new ElvetixField<GridFilterColumn>(GridFilterColumn.Recipient_RecipVar1, 5) })
            {
                var read = new ElvetixField<GridFilterColumn>();
                read.Deserialize(0, field.Serialize());
                Assert.Equal(field.Field, read.Field);
                Assert.Equal(field.VarId, read.VarId);
            }
        }
    }
}
