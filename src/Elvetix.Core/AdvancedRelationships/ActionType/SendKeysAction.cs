/*
 * Action that stores a key sequence to be simulated as key presses, kept as text in Misc1,
 * together with helpers that build key codes from enums. Each enum member carries a
 * SpecialKeyAttribute holding its code, and GetSendKeyCode reads that attribute. GetSpecialKeyCode
 * wraps a special key's code in braces, and GetModifierKeysCode joins the prefix characters of the
 * modifier flags that are set. The codes follow the Windows Forms SendKeys syntax, where ^, % and
 * + stand for Control, Alt and Shift and named keys are written in braces.
 */
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.ObjectSerializer;
using Elvetix.Core.Utilities;
using System;
using System.Windows.Forms;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    [AdvRelAction(AdvRelsActionType.SendKey, "Send Keys", "This will simulate keyboard key presses.")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.Any)]
    [SerializableObject]
    public class SendKeysAction : AdvRelAction
    {
        #region Constructors
        public SendKeysAction()
        {
        }
        #endregion

        #region Properties
        [SerializableProperty]
        public string KeySequence
        {
            get { return this.Misc1; }
            set { this.Misc1 = value; }
        }

        #endregion
        #region Private Methods
        /// <summary>
        /// Returns the code from the value's first SpecialKeyAttribute. A value with no such
        /// attribute, such as a None member, gives an empty string.
        /// </summary>
        static string GetSendKeyCode(object value)
        {
            SpecialKeyAttribute[] attrs = EnumEx.GetAttribute<SpecialKeyAttribute>(value);

            if (attrs == null || attrs.Length == 0)
                return string.Empty;

            return attrs[0].SendKeyCode;
        }
        /// <summary>
        /// SpecialKey.Enter yields "{ENTER}" and SpecialKey.Tilde yields "{~}". The braced form
        /// makes SendKeys type a character it would otherwise treat as special. None yields an
        /// empty string rather than "{}".
        /// </summary>
        public static string GetSpecialKeyCode(SpecialKey key)
        {
            if (key == SpecialKey.None)
                return string.Empty;

            return "{" + GetSendKeyCode(key) + "}";
        }
        /// <summary>
        /// Flags are appended in a fixed order, Alt then Control then Shift, however they were
        /// combined. Control | Shift yields "^+", all three yield "%^+", and None gives an empty
        /// string.
        /// </summary>
        public static string GetModifierKeysCode(ModifierKeys keys)
        {
            if (keys == ModifierKeys.None)
                return string.Empty;

            string key = string.Empty;

            if ((keys & ModifierKeys.Alt) == ModifierKeys.Alt)
                key += GetSendKeyCode(ModifierKeys.Alt);
            if ((keys & ModifierKeys.Control) == ModifierKeys.Control)
                key += GetSendKeyCode(ModifierKeys.Control);
            if ((keys & ModifierKeys.Shift) == ModifierKeys.Shift)
                key += GetSendKeyCode(ModifierKeys.Shift);

            return key;
        }
        #endregion
        #region Public Types

        public class KeyCommand
        {
        }

        /// <summary>
        /// Put on enum members to map each one to its key code. The code is read back through
        /// EnumEx.GetAttribute.
        /// </summary>
        public class SpecialKeyAttribute : Attribute
        {
            public SpecialKeyAttribute(string sendKeyCode)
            {
                this.SendKeyCode = sendKeyCode;
            }

            public string SendKeyCode { get; set; }
        }

        /// <summary>
        /// Each member is a single distinct bit, so GetModifierKeysCode can test any combination
        /// flag by flag. The values match the modifier values of System.Windows.Forms.Keys.
        /// </summary>
        [Flags]
        public enum ModifierKeys
        {
            None,
            [SpecialKeyAttribute("^")]
            Control = 0x20000,
            [SpecialKeyAttribute("%")]
            Alt = 0x40000,
            [SpecialKeyAttribute("+")]
            Shift = 0x10000
        }

        /// <summary>
        /// Members are numbered from 0 in order except ScrollLock, which is fixed at 19. The value
        /// 18 is therefore unused, and the members after ScrollLock continue from 20, so Tab is 20.
        /// </summary>
        public enum SpecialKey
        {
            None,
            [SpecialKeyAttribute("BACKSPACE")]
            Backspace,
            [SpecialKeyAttribute("BREAK")]
            Break,
            [SpecialKeyAttribute("CAPSLOCK")]
            CapsLock,
            [SpecialKeyAttribute("DELETE")]
            Delete,
            [SpecialKeyAttribute("DOWN")]
            DownArrow,
            [SpecialKeyAttribute("UP")]
            UpArrow,
            [SpecialKeyAttribute("LEFT")]
            LeftArrow,
            [SpecialKeyAttribute("RIGHT")]
            RightArrow,
            [SpecialKeyAttribute("END")]
            End,
            [SpecialKeyAttribute("ENTER")]
            Enter,
            [SpecialKeyAttribute("ESC")]
            Escape,
            [SpecialKeyAttribute("HOME")]
            Home,
            [SpecialKeyAttribute("INSERT")]
            Insert,
            [SpecialKeyAttribute("NUMLOCK")]
            NumLock,
            [SpecialKeyAttribute("PGDN")]
            PageDown,
            [SpecialKeyAttribute("PGUP")]
            PageUp,
            [SpecialKeyAttribute("PRTSC")]
            PrintScreen,
            [SpecialKeyAttribute("SCROLLLOCK")]
            ScrollLock = 19,
            [SpecialKeyAttribute("TAB")]
            Tab,
            [SpecialKeyAttribute("F1")]
            F1,
            [SpecialKeyAttribute("F2")]
            F2,
            [SpecialKeyAttribute("F3")]
            F3,
            [SpecialKeyAttribute("F4")]
            F4,
            [SpecialKeyAttribute("F5")]
            F5,
            [SpecialKeyAttribute("F6")]
            F6,
            [SpecialKeyAttribute("F7")]
            F7,
            [SpecialKeyAttribute("F8")]
            F8,
            [SpecialKeyAttribute("F9")]
            F9,
            [SpecialKeyAttribute("F10")]
            F10,
            [SpecialKeyAttribute("F11")]
            F11,
            [SpecialKeyAttribute("F12")]
            F12,
            [SpecialKeyAttribute("F13")]
            F13,
            [SpecialKeyAttribute("F14")]
            F14,
            [SpecialKeyAttribute("F15")]
            F15,
            [SpecialKeyAttribute("F16")]
            F16,
            [SpecialKeyAttribute("ADD")]
            Add,
            [SpecialKeyAttribute("SUBTRACT")]
            Subtract,
            [SpecialKeyAttribute("MULTIPLY")]
            Multiply,
            [SpecialKeyAttribute("DIVIDE")]
            Divide,
            /// <summary>
            /// These members stand for characters SendKeys reserves. GetSpecialKeyCode wraps each
            /// in braces, for example "{{}", so it is typed as a literal character.
            /// </summary>
            [SpecialKeyAttribute("^")]
            Caret,
            [SpecialKeyAttribute("%")]
            Percent,
            [SpecialKeyAttribute("~")]
            Tilde,
            [SpecialKeyAttribute("{")]
            LeftCurlyBrace,
            [SpecialKeyAttribute("}")]
            RightCurlyBrace,
            [SpecialKeyAttribute("[")]
            LeftBracket,
            [SpecialKeyAttribute("]")]
            RightBracet,
        }
        #endregion
    }
}
