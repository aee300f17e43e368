/*
 * Makes an UltraTextEditor that accepts only integer text. It filters keystrokes and pasted
 * clipboard text, and it checks any assigned Text against a pattern of optional whitespace, an
 * optional minus sign and digits. Value reads Text as a nullable int, and MinValue and MaxValue
 * limit what the Up and Down keys and a spin button step to, with optional wrap-around. Visibility
 * of the spin button follows SpinButtonDisplayStyle and is driven by mouse enter and leave on the
 * control and its child controls, and by edit-mode entry and exit.
 */
using System;
using System.ComponentModel;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Win.UltraWinEditors;

namespace TalriTia.Infragistics.Win.Editors
{
    /// <summary> A integer text editor. </summary>
    /// <seealso cref="UltraTextEditor" />
    public class IntegerTextEditor : UltraTextEditor
    {
        public IntegerTextEditor()
        {
            // Keystroke filtering is wired before anything else, so every key goes through
            // IntegerTextEditor_KeyDown.
            KeyDown += IntegerTextEditor_KeyDown;

            Appearance.TextHAlign = HAlign.Right;

            // Add a spin button
            spinButton = new SpinEditorButton("spinEdit");
            // The spin button starts hidden, and its visibility is then left to
            // SpinButtonDisplayStyle and the mouse and edit-mode handlers hooked below.
            ButtonsRight.Add(spinButton);
            spinButton.Visible = false;
            SpinButtonDisplayStyle = ButtonDisplayStyle.Never;
            spinButton.SpinButtonClick += spinButton_SpinButtonClick;

            MouseEnter += IntegerTextEditor_MouseEnter;
            MouseLeave += IntegerTextEditor_MouseLeave;
            AfterEnterEditMode += IntegerTextEditor_AfterEnterEditMode;
            AfterExitEditMode += IntegerTextEditor_AfterExitEditMode;
            ControlAdded += IntegerTextEditor_ControlAdded;
            ControlRemoved += IntegerTextEditor_ControlRemoved;
        }

        /// <summary>
        /// The NextItem half of the spin button steps the value down and the PreviousItem half
        /// steps it up, matching the Down and Up keys.
        /// </summary>
        private void spinButton_SpinButtonClick(object sender, SpinButtonClickEventArgs e)
        {
            switch (e.ButtonType)
            {
                case SpinButtonItem.NextItem:
                    DecrementValue();
                    break;
                case SpinButtonItem.PreviousItem:
                    IncrementValue();
                    break;
                default:
                    break;
            }
        }

        private int _minValue = Int32.MinValue;

        /// <summary> Gets or sets the minimum value which the entered number can have. </summary>
        /// <value> The minimum value. </value>
        [DefaultValue(Int32.MinValue)]
        public int MinValue
        {
            get { return _minValue; }
            // A minimum above the current maximum raises the maximum to match. The MaxValue setter
            // then sees equal bounds and does not call back here. If the current value falls
            // outside the new range, it is replaced by the new minimum. For example, with range
            // 0..10 and Value 3, setting MinValue to 5 makes Value 5.
            set
            {
                _minValue = value;

                if (MinValue > MaxValue)
                {
                    MaxValue = MinValue;
                }

                if (!IsWithinRange())
                {
                    Value = value;
                }
            }
        }

        private int _maxValue = Int32.MaxValue;

        /// <summary> Gets or sets the maximum value which the entered number can have. </summary>
        /// <value> The maximum value. </value>
        [DefaultValue(Int32.MaxValue)]
        public int MaxValue
        {
            get { return _maxValue; }
            // Mirrors MinValue. A maximum below the current minimum lowers the minimum to match,
            // and an out-of-range current value becomes the new maximum. For example, with range
            // 0..10 and Value 8, setting MaxValue to 5 makes Value 5.
            set
            {
                _maxValue = value;

                if (MaxValue < MinValue)
                {
                    MinValue = MaxValue;
                }

                if (!IsWithinRange())
                {
                    Value = value;
                }
            }
        }

        /// <summary>
        /// When true, stepping past a bound jumps to the opposite bound, and stepping down from an
        /// empty editor gives MaxValue.
        /// </summary>
        [DefaultValue(false)]
        public bool WrapValuesAround { get; set; }

        private SpinEditorButton spinButton;
        private ButtonDisplayStyle _spinButtonDisplayStyle;

        /// <summary>   Gets or sets when the spin button is displayed. </summary>
        /// <value> The display style of the spin button. </value>
        [DefaultValue(typeof(ButtonDisplayStyle), "Never")]
        public ButtonDisplayStyle SpinButtonDisplayStyle
        {
            get { return _spinButtonDisplayStyle; }
            // Only Always makes the button visible here. OnMouseEnter visibility is set later by
            // the event handlers.
            set
            {
                if (SpinButtonDisplayStyle == value)
                {
                    return;
                }

                if (value == ButtonDisplayStyle.Always)
                {
                    spinButton.Visible = true;
                }

                _spinButtonDisplayStyle = value;
            }
        }

        #region Text and Value

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override string Text
        {
            get
            {
                return base.Text;
            }
            // Null or empty clears the editor. Integer-like text is stored trimmed, so " 42 "
            // becomes "42". Anything else, such as "4a" or "+5", is ignored and the old text
            // stays. This setter does not check MinValue or MaxValue.
            set
            {
                if (String.IsNullOrEmpty(value))
                {
                    ClearInternal();
                    return;
                }

                if (IsInteger(value))
                {
                    base.Text = value.Trim();
                }
            }
        }

        public int? Value 
        {
            // Text that matches the integer pattern but does not fit in an int, such as
            // "99999999999", fails TryParse and reads as null, the same as empty.
            get
            {
                if (String.IsNullOrEmpty(Text))
                {
                    return null;
                }
                else
                {
                    int result;
                    return Int32.TryParse(Text, out result) ? result : (int?)null;
                }
            }
            set
            {
                // A value is assigned through the Text setter, so it is stored in trimmed form.
                // Null clears the editor.
                if (value.HasValue)
                {
                    Text = value.ToString();
                }
                else
                {
                    ClearInternal();
                }
            }
        }

        /// <summary>
        /// Writes to base.Text directly, which skips the validation in the overridden Text setter.
        /// </summary>
        private void ClearInternal()
        {
            base.Text = String.Empty;
        }

        private static bool IsInteger(string text)
        {
            if (String.IsNullOrEmpty(text))
            {
                return false;
            }

            // Leading and trailing whitespace is allowed, but a plus sign, a decimal point or
            // digit grouping makes the match fail.
            return Regex.IsMatch(text, @"^\s*-?[0-9]+\s*$");
        }

        #endregion

        #region Event Handling

        /// <summary>
        /// Only the keys listed below get through. Any other key, including the minus key and
        /// control combinations other than Ctrl+V, is suppressed by the final else. A minus sign
        /// can therefore enter only through Text, Value or a paste.
        /// </summary>
        private void IntegerTextEditor_KeyDown(object sender, KeyEventArgs e)
        {
            // Handle numbers
            if ((e.KeyCode >= Keys.D0 && e.KeyCode <= Keys.D9 && !e.Shift)
                || (e.KeyCode >= Keys.NumPad0 && e.KeyCode <= Keys.NumPad9)
                || (e.KeyCode == Keys.Delete || e.KeyCode == Keys.Back)
                || (e.KeyCode == Keys.Left || e.KeyCode == Keys.Right))
            {
                e.Handled = false;
                return;
            }
            // Handle the up and down key to increment or decrement the value
            else if (e.KeyCode == Keys.Up)
            {
                IncrementValue();
                e.Handled = true;
                e.SuppressKeyPress = true;
            }
            else if (e.KeyCode == Keys.Down)
            {
                DecrementValue();
                e.Handled = true;
                e.SuppressKeyPress = true;
            }
            // Handle the CTRL + V
            else if (Control.ModifierKeys == Keys.Control && e.KeyCode == Keys.V)
            {
                // A paste is allowed only when the clipboard's string is integer-like. Surrounding
                // whitespace is trimmed in the clipboard itself before the default paste runs. If
                // the clipboard holds no string, the key is neither handled nor suppressed here.
                if (Clipboard.GetDataObject().GetDataPresent(DataFormats.StringFormat))
                {
                    string clipboardText = Convert.ToString(Clipboard.GetDataObject().GetData(DataFormats.StringFormat));

                    // Make sure the clipboard text is only an integer
                    if (IsInteger(clipboardText))
                    {
                        // Make sure the clipboard text has no white space around it
                        string text = clipboardText.Trim();
                        if (!String.Equals(text, clipboardText))
                        {
                            // Copy back to the clipboard.
                            Clipboard.SetDataObject(text);
                        }
                    }
                    // If clipboard text is not an integer do nothing
                    else
                    {
                        e.Handled = true;
                        e.SuppressKeyPress = true;
                    }
                }
            }
            else if (e.KeyCode == Keys.Tab)
            {
                e.Handled = false;
                e.SuppressKeyPress = false;
            }
            // Only allow number input values
            else
            {
                e.Handled = true;
                e.SuppressKeyPress = true;
            }
        }

        #endregion

        #region Functions

        private bool IsWithinRange()
        {
            // An empty editor counts as in range, so the MinValue and MaxValue setters leave it
            // empty.
            if (Value == null)
            {
                // We are within range, just empty.
                return true;
            }

            return IsWithinRange(Value.Value);
        }

        private bool IsWithinRange(long value)
        {
            // Both bounds are widened to long before the inclusive comparison.
            var min = (long)MinValue;
            var max = (long)MaxValue;

            if (value < min || value > max)
            {
                return false;
            }
            else
            {
                return true;
            }
        }

        /// <summary>
        /// Steps up by one when the result stays within MinValue..MaxValue. At the bound, the value
        /// wraps to MinValue if wrapping is on, and otherwise stays put. An empty editor becomes
        /// MinValue.
        /// </summary>
        private void IncrementValue()
        {
            int currentValue;
            if (Value != null)
            {
                currentValue = Value.Value;

                var newValue = currentValue + 1;
                if (IsWithinRange(newValue))
                {
                    Value = newValue;
                }
                else if (WrapValuesAround)
                {
                    // A value already at the maximum wraps to the minimum.
                    Value = MinValue;
                }
            }
            else
            {
                currentValue = MinValue;
                Value = currentValue;
            }

            MoveCursorToEnd();
        }

        /// <summary>
        /// The reverse of IncrementValue. Unlike stepping up, stepping down from an empty editor
        /// sets a value only when wrapping is on.
        /// </summary>
        private void DecrementValue()
        {
            int currentValue;
            if (Value != null)
            {
                currentValue = Value.Value;

                var newValue = currentValue - 1;
                if (IsWithinRange(newValue))
                {
                    Value = newValue;
                }
                else if (WrapValuesAround)
                {
                    // A value already at the minimum wraps to the maximum.
                    Value = MaxValue;
                }
            }
            else
            {
                // Stepping down from empty jumps to the maximum only when wrapping is on. Without
                // wrapping it stays empty.
                if (WrapValuesAround)
                {
                    currentValue = MaxValue;
                    Value = currentValue;
                }
            }
            MoveCursorToEnd();
        }

        /// <summary>
        /// The selection length is cleared first, so that the caret then sits after the last
        /// character with nothing selected.
        /// </summary>
        private void MoveCursorToEnd()
        {
            SelectionLength = 0;
            SelectionStart = TextLength;
        }

        #endregion

        #region Hooking General Events

        private bool IsMouseHoveredOverMe
        {
            // The client rectangle is converted to screen coordinates, because
            // Control.MousePosition is reported in screen coordinates.
            get { return RectangleToScreen(ClientRectangle).Contains(Control.MousePosition); }
        }

        /// <summary>
        /// Detaches the hover handlers that IntegerTextEditor_ControlAdded attached, so a removed
        /// child no longer toggles the spin button.
        /// </summary>
        void IntegerTextEditor_ControlRemoved(object sender, ControlEventArgs e)
        {
            e.Control.MouseEnter -= IntegerTextEditor_MouseEnter;
            e.Control.MouseLeave -= IntegerTextEditor_MouseLeave;
        }

        /// <summary>
        /// Child controls get the same enter and leave handlers, so the pointer over a child also
        /// shows or hides the spin button in OnMouseEnter mode.
        /// </summary>
        void IntegerTextEditor_ControlAdded(object sender, ControlEventArgs e)
        {
            e.Control.MouseEnter += IntegerTextEditor_MouseEnter;
            e.Control.MouseLeave += IntegerTextEditor_MouseLeave;
        }

        void IntegerTextEditor_AfterExitEditMode(object sender, EventArgs e)
        {
            // Leave editing mode, check if the mouse is over us
            if (SpinButtonDisplayStyle == ButtonDisplayStyle.OnMouseEnter)
            {
                // After editing ends, the button stays visible only while the pointer is still
                // over the control.
                spinButton.Visible = IsMouseHoveredOverMe;
            }
        }

        void IntegerTextEditor_AfterEnterEditMode(object sender, EventArgs e)
        {
            // Enter editing mode, show the spin button
            if (SpinButtonDisplayStyle == ButtonDisplayStyle.OnMouseEnter)
            {
                // In OnMouseEnter mode the button stays shown for the whole of editing, even if
                // the pointer moves away.
                spinButton.Visible = true;
            }
        }

        void IntegerTextEditor_MouseLeave(object sender, EventArgs e)
        {
            // Mouse is leaving this control, hide spin button
            if (SpinButtonDisplayStyle == ButtonDisplayStyle.OnMouseEnter)
            {
                spinButton.Visible = false;
            }
        }

        void IntegerTextEditor_MouseEnter(object sender, EventArgs e)
        {
            // Mouse is entering this control, show our spin button
            if (SpinButtonDisplayStyle == ButtonDisplayStyle.OnMouseEnter)
            {
                spinButton.Visible = true;
            }
        }

        #endregion
    }
}
