/*
 * Sets text, range and keys on IntegerTextEditor. Text that is not an integer is refused and the
 * last valid integer kept, MaxValue caps Value, and too many digits make Value null. Up and Down
 * move through the range and wrap at its ends only when WrapValuesAround is on.
 */
using System.Windows.Forms;
using TalriTia.Infragistics.Win.Editors;
using Xunit;

namespace Elvetix.Tests.InfragisticsWin
{
    public class IntegerTextEditorTests
    {
        [Fact]
        public void KeepsOnlyAnIntegerWithinItsRange()
        {
            using (var editor = new IntegerTextEditor())
            {
                // " 42 " is taken and reads back trimmed, while "4.5" and "x1" are refused and
                // leave it as it was.
                editor.Text = " 42 ";
                editor.Text = "4.5";
                editor.Text = "x1";
                Assert.Equal("42", editor.Text);
                Assert.Equal(42, editor.Value);

                // With MaxValue 10, the held 42 is capped and reads as 10.
                editor.MaxValue = 10;
                Assert.Equal(10, editor.Value);

                // More digits than an int holds: reading Value must not throw.
                editor.Text = "99999999999";
                Assert.Null(editor.Value);
            }
        }

        [Fact]
        public void UpAndDownKeysStepAndWrapAtTheRangeEnds()
        {
            using (var editor = new KeyedEditor { MinValue = 1, MaxValue = 3, Value = 3 })
            {
                editor.Press(Keys.Up);
                Assert.Equal(3, editor.Value);

                editor.WrapValuesAround = true;
                editor.Press(Keys.Up);
                Assert.Equal(1, editor.Value);
                editor.Press(Keys.Down);
                Assert.Equal(3, editor.Value);
            }
        }

        /// <summary>
        /// Exposes the protected OnKeyDown so the test can press keys without a shown window.
        /// </summary>
        class KeyedEditor : IntegerTextEditor
        {
            public void Press(Keys key)
            {
                OnKeyDown(new KeyEventArgs(key));
            }
        }
    }
}
