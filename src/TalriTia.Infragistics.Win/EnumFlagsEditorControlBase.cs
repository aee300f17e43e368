/*
 * Generic user control that edits a flags enum through an UltraComboEditor showing a checked list.
 * The constructor rejects non-enum type arguments and sets up the list so that the checked items
 * form the editor's value. Value reads those items and ORs them into a single TEnum. The control's
 * height tracks the combo's height.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win;

namespace TalriTia.Infragistics.Win
{
    /// <summary>
    /// Override this class to create user controls that handle Enum with Flag attribute set
    /// using the this constructor: EnumFlagsEditorControlBase&lt;enumType&gt;()
    /// </summary>
    public class EnumFlagsEditorControlBase<TEnum> : UserControl
        where TEnum : struct, IConvertible
    {
        private System.ComponentModel.IContainer components = null;
        private UltraComboEditor ultraComboEditor1;

        public EnumFlagsEditorControlBase()
            : base()
        {
            // The struct, IConvertible constraint still admits non-enum types such as int, so this
            // runtime check throws ArgumentException for them.
            if (!typeof(TEnum).IsEnum)
                throw new ArgumentException("TEnum must be an enumerated type");

            InitializeComponent();
            this.Height = ultraComboEditor1.Height;
            ultraComboEditor1.SizeChanged += new EventHandler(ultraComboEditor1_SizeChanged);

            ultraComboEditor1.CheckedListSettings.CheckBoxStyle = CheckStyle.CheckBox;
            ultraComboEditor1.CheckedListSettings.CheckBoxAlignment = ContentAlignment.MiddleLeft;
            // With CheckedItems as the value source, the combo's Value is the list of checked item
            // values that the Value getter combines; clicking anywhere on an item toggles its box,
            // and the text joins checked items with ", ".
            ultraComboEditor1.CheckedListSettings.EditorValueSource = EditorWithComboValueSource.CheckedItems;
            ultraComboEditor1.CheckedListSettings.ListSeparator = ", ";
            ultraComboEditor1.CheckedListSettings.ItemCheckArea = ItemCheckArea.Item;
        }

        /// <summary>
        /// Hides the inherited Height: in design mode assignments are ignored, otherwise they go to
        /// the base control.
        /// </summary>
        public new int Height
        {
            get { return base.Height; }
            set
            {
                if (this.DesignMode)
                    ;
                else
                    base.Height = value;
            }
        }

        void ultraComboEditor1_SizeChanged(object sender, EventArgs e)
        {
            // Every combo resize sets this control's height to match, through the Height property
            // above.
            this.Height = ultraComboEditor1.Height;
        }

        private void checkList_CheckStateChanged(object sender, EditorCheckedListSettings.CheckStateChangedEventArgs e)
        {
        }

        void vl_ListChanged(object sender, ValueListChangedEventArgs e)
        {
        }

        private void EnumFlagsEditorControlBase_ValueChanged(object sender, EventArgs e)
        {
        }

        ///<summary>
        ///Sets the selected flags of the EnumFlagsEditor with the input value
        ///</summary>
        [Browsable(false)]
        [DefaultValue(null)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public object Value
        {
            get
            {
                if (ultraComboEditor1.Value == null)
                    return null;

                // The value is expected to be a List<object> of checked item values, as set up by
                // the checked-list settings in the constructor.
                var list = (List<object>)ultraComboEditor1.Value;

                long retValue = 0;

                foreach (var item in list)
                {
                    // Example: checked items with values 1 and 4 give 1 | 4 = 5.
                    retValue |= Convert.ToInt64(item);
                }

                // The number is turned into the enum through its decimal string, so "5" parses to
                // the TEnum with underlying value 5 even if no single member has that value.
                return (TEnum)Enum.Parse(typeof(TEnum), retValue.ToString());
            }
            set
            {
                if (value == null)
                {
                    // A null value clears the combo's value.
                    ultraComboEditor1.Value = null;
                    return;
                }

                if (value.GetType().IsEnum)
                    ultraComboEditor1.Text = "";
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.ultraComboEditor1 = new UltraComboEditor();
            ((System.ComponentModel.ISupportInitialize)(this.ultraComboEditor1)).BeginInit();
            this.SuspendLayout();
            // 
            // ultraComboEditor1
            // 
            this.ultraComboEditor1.Dock = DockStyle.Fill;
            this.ultraComboEditor1.Location = new Point(0, 0);
            this.ultraComboEditor1.Name = "ultraComboEditor1";
            this.ultraComboEditor1.Size = new Size(204, 21);
            this.ultraComboEditor1.TabIndex = 0;
            this.ultraComboEditor1.Text = "ultraComboEditor1";
            // 
            // EnumFlagsEditorControlBase
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.Controls.Add(this.ultraComboEditor1);
            this.Name = "EnumFlagsEditorControlBase";
            this.Size = new Size(204, 24);
            ((System.ComponentModel.ISupportInitialize)(this.ultraComboEditor1)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private class EnumComboEntry
        {
            private object _enumValue;
            private string _displayText;

            public EnumComboEntry(string displayText, object enumValue)
            {
                _displayText = displayText;
                _enumValue = enumValue;
            }

            public string DisplayText
            {
                get { return _displayText; }
                set { _displayText = value; }
            }

            public object EnumValue
            {
                get { return _enumValue; }
                set { _enumValue = value; }
            }
        }
    }
}
