/*
 * Action that shows a Windows Forms message box with a single OK button. The message text and
 * caption are stored with tokens and resolved the first time the box is shown. The resolved
 * strings are cached in two fields, so later calls show the same text until ClearTokens empties
 * the cache. The icon is stored as its integer value in Misc4.
 */
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.AdvancedRelationships.Mobile;
using Elvetix.Core.ObjectSerializer;
using System;
using System.Windows.Forms;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    [AdvRelAction(AdvRelsActionType.MessageBox, "Show Message Box", "This will display a Message Box.")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.Any)]
    [MobileAdvRelAction(AdvRelsMobileScreenContexts.Any)]
    [SerializableObject]
    public class MessageBoxAction : AdvRelAction
    {
        /// <summary>
        /// Holds the token-replaced message. Null means it has not been resolved yet, which is what
        /// ReplaceTokens checks.
        /// </summary>
        private string _convertedMessageText;
        private string _convertedCaption;

        #region Properties
        [SerializableProperty]
        public string MessageText { get { return this.Misc1; } set { this.Misc1 = value; } }
        [SerializableProperty]
        public string Caption { get { return this.Misc2; } set { this.Misc2 = value; } }

        [SerializableProperty]
        public MessageBoxIcon MessageBoxIcon
        {
            get
            {
                if (string.IsNullOrEmpty(this.Misc4))
                {
                    return MessageBoxIcon.None;
                }
                // Misc4 holds the icon's integer as text; for example "64" becomes
                // MessageBoxIcon.Information. Non-numeric text throws in Convert.ToInt32.
                return (MessageBoxIcon)Convert.ToInt32(this.Misc4);
            }
            set
            {
                this.Misc4 = ((int)value).ToString();
            }
        }
        #endregion

        #region Methods

        private void ReplaceTokens()
        {
            // Only the message field is checked, and both strings are resolved together. Both are
            // made non-null below, so this one check also covers the caption.
            if (this._convertedMessageText == null)
            {
                this._convertedMessageText = ActionList.ReplaceTokens(this, this.MessageText);
                this._convertedCaption = ActionList.ReplaceTokens(this, this.Caption);
                // Null results become empty strings so that MessageBox.Show always gets text and
                // the cache counts as filled.
                if (this._convertedMessageText == null)
                {
                    this._convertedMessageText = "";
                }
                if (this._convertedCaption == null)
                {
                    this._convertedCaption = "";
                }
            }
        }

        public void ShowMessageBox()
        {
            this.ReplaceTokens();
            System.Windows.Forms.MessageBox.Show(this._convertedMessageText, this._convertedCaption, MessageBoxButtons.OK, this.MessageBoxIcon, MessageBoxDefaultButton.Button1);
        }

        /// <summary>
        /// Empties both cached strings so that the next ShowMessageBox resolves the tokens again
        /// against current values.
        /// </summary>
        public override void ClearTokens()
        {
            base.ClearTokens();
            this._convertedMessageText = null;
            this._convertedCaption = null;
        }
        #endregion
    }
}
