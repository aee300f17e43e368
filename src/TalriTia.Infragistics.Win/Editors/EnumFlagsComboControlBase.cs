/*
 * Shows a flags enum as a checked drop-down list in a WinForms user control. Each enum value from
 * EnumEx.GetValueDictionary becomes a row of a generated table, with a Selected check, display
 * Text and Value. Reading Value ORs the checked rows into an int. Writing Value clears the list to
 * the zero state and then checks each enabled flag. When the user ticks a row, the
 * CheckStateChanged handler keeps the zero row and the other rows mutually exclusive, then raises
 * ValueChanged. Two boolean fields block re-entrant handling and hold back ValueChanged while
 * Value is being set, so the setter can raise it once at the end.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using Infragistics.Win.UltraWinGrid;
using TalriTia.Core;
using Infragistics.Win;

namespace TalriTia.Infragistics.Win.Editors
{
	/// <summary>
	/// 每一項目ComboBox
	/// </summary>
	/// <typeparam name="TEnum">類型</typeparam>
	public class EnumFlagsComboControlBase<TEnum> : UserControl
		where TEnum : struct, IConvertible
	{

		/// <summary>
		/// These column names are shared by the generated table, the combo's CheckStateMember,
		/// DisplayMember and ValueMember, and every cell lookup, so they must stay in step.
		/// </summary>
		const string COL_SELECTED = "Selected";
		const string COL_TEXT = "Text";
		const string COL_VALUE = "Value";
		ICheckedItemList checkedItemList;
		/// <summary>
		/// Set only by the Value setter; while it is true OnValueChanged does nothing, and the
		/// setter raises the event itself in its finally block.
		/// </summary>
		bool _bDontRaiseValueChangedEvent = false;
		/// <summary>
		/// Re-entrancy guard for the check handler: the handler writes Selected cells itself, which
		/// may raise CheckStateChanged again, and those nested calls return at once.
		/// </summary>
		bool _bCheckStateChanging = false;
		private System.ComponentModel.IContainer components;
		private UltraCombo ultraCombo1;
		

		/// <summary>
		/// Initializes a new instance of the EnumFlagsComboControlBase class.
		/// </summary>
		public EnumFlagsComboControlBase()
		{

			// The struct/IConvertible constraint also admits types such as int, so non-enum types
			// are rejected here at run time.
			if (!typeof(TEnum).IsEnum)
				throw new ArgumentException("TEnum must be an enumerated type");

            InitializeComponent();
			// The Height setter ignores assignments in design mode; at run time the control is
			// kept as tall as the combo, here and in the SizeChanged handler.
			Height = this.ultraCombo1.Height;
			this.ultraCombo1.SizeChanged += new EventHandler(ultraCombo1_SizeChanged);
			ultraCombo1.InitializeLayout += new InitializeLayoutEventHandler(ultraCombo1_InitializeLayout);
			// 用滑鼠及按鍵操作
			ultraCombo1.CheckedListSettings.EditorValueSource = global::Infragistics.Win.EditorWithComboValueSource.CheckedItems;
            // The editor value is taken from the checked items, and the text shows them joined
            // with this separator.
            ultraCombo1.CheckedListSettings.ListSeparator = ", ";
			// With the check area set to the whole item, a click anywhere on a row toggles it.
			ultraCombo1.CheckedListSettings.ItemCheckArea = ItemCheckArea.Item;

            // Binds each row's check box to the bool Selected column of the generated table.
            ultraCombo1.CheckedListSettings.CheckStateMember = COL_SELECTED;

            ultraCombo1.DisplayMember = COL_TEXT;
            ultraCombo1.ValueMember = COL_VALUE;

            ultraCombo1.DataSource = GenerateDataSource2();
            // The combo is held through ICheckedItemList only to subscribe to its
            // CheckStateChanged event.
            checkedItemList = ultraCombo1;
            checkedItemList.CheckStateChanged += new EditorCheckedListSettings.CheckStateChangedHandler(checkedItemList_CheckStateChanged);
        }

        /// <summary>
        /// Example with None=0, A=1, B=2: ticking None unchecks A and B, and ticking A unchecks
        /// None; unticking any row takes the else branch, which leaves an already unchecked zero
        /// row alone.
        /// </summary>
        private void checkedItemList_CheckStateChanged(object sender, EditorCheckedListSettings.CheckStateChangedEventArgs e)
        {
			if (_bCheckStateChanging)
				return;
            try
            {
                _bCheckStateChanging = true;
                var row = (UltraGridRow)e.Item;
                var dr = (DataRowView)row.ListObject;

                // Ticking the value-0 row unchecks all other flags; ticking any other row unchecks
                // the value-0 row, if the enum has one.
                if (IsClearStateSet(row))
                {
                    this.SetClearState2();
                }
                else 

                {
                    // If the enum has no zero member, FindUltraGridRow returns null and
                    // SetCheckState2 makes no change.
                    SetCheckState2(FindUltraGridRow(0), false);
                }
                // Raised after the exclusivity fix-up, so handlers see the final checks.
                OnValueChanged();


            }
            catch (Exception)
            {
                throw;
            }
            finally 
            {
                // Reset in finally so an exception does not leave the handler disabled for good.
                _bCheckStateChanging = false;
            }
        }

        /// <summary>
        /// True only when the changed row holds value 0 and is now checked; unchecking the zero row
        /// returns false.
        /// </summary>
        private bool IsClearStateSet(UltraGridRow changedRow)
        {
            if (Convert.ToInt32(changedRow.Cells[COL_VALUE].Value) == 0
                && (bool)changedRow.Cells[COL_SELECTED].Value)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Builds a one-table DataSet with all rows unchecked, in the order EnumEx returns them;
        /// the Value column is typed as TEnum, so it stores enum values, not ints.
        /// </summary>
        private DataSet GenerateDataSource2()
        {
            var dataSet = new DataSet();
            var dataTable = new DataTable();

            dataTable.Columns.Add(COL_SELECTED, typeof(bool));
            dataTable.Columns.Add(COL_TEXT, typeof(string));
            dataTable.Columns.Add(COL_VALUE, typeof(TEnum));
            foreach (KeyValuePair<Enum, string> kp in EnumEx.GetValueDictionary<TEnum>())
            {
                dataTable.Rows.Add(new object[] { false, kp.Value, kp.Key });
            }

            dataSet.Tables.Add(dataTable);

            return dataSet;
        }


        /// <summary>
        /// Gets or sets the height of the control.
        /// </summary>
        /// <value>
        /// The height of the control in pixels.
        /// </value>
        public new int Height
        {
            get
            {
                return base.Height;
            }
            set
            {
                // Lets the designer keep its own size instead of the combo's.
                if (this.DesignMode)
                    return;

                base.Height = value;
            }
        }

        /// <summary>
        /// Shows only the 25-pixel check column and the text column, with no headers or borders;
        /// the last column stretches to fill the width.
        /// </summary>
        void ultraCombo1_InitializeLayout(object sender, InitializeLayoutEventArgs e)
        {
            e.Layout.ScrollStyle = ScrollStyle.Immediate;
            var band = e.Layout.Bands[0];
            band.ColHeadersVisible = false;
            e.Layout.Override.BorderStyleCell = UIElementBorderStyle.None;
            e.Layout.Override.BorderStyleRow = UIElementBorderStyle.None;
            e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn;
            var col = band.Columns[COL_SELECTED];
            col.Hidden = false;
            col.Width = 25;
            band.Columns[COL_TEXT].Hidden = false;
            band.Columns[COL_VALUE].Hidden = true;
        }


        /// <summary>
        /// Gets/sets the value corresponding to this control
        /// </summary>
		[System.ComponentModel.DefaultValue(null)]
        public object Value
		{
			// Example: with A=1 and B=4 checked the result is 5; with nothing checked, or only the
			// zero row, it is 0. The result is a boxed int, not TEnum.
			get
			{
                var rows = ultraCombo1.CheckedRows;
				int flags = 0;
                foreach (var v in rows)
				{
					flags |= Convert.ToInt32( v.Cells[COL_VALUE].Value);
				}

				return flags;
			}
			set
			{
				// Tracks whether any check actually flipped; the setter raises ValueChanged only
				// when this is true.
				bool bChanged = false;
				try
				{
					// 不送出事件
					_bDontRaiseValueChangedEvent = true;
					// Null is treated like 0 and selects the zero row alone.
					if (value == null)
					{
						bChanged = SetClearState2();
					}
					else if (value is TEnum || value is int)
					{
						// Convert.ToInt32 works for both accepted types because enums implement
						// IConvertible.
						if (Convert.ToInt32(value) == 0)
						{
							bChanged = SetClearState2();
						}
						else
						{
							// Clears the old selection first; its result is not added to bChanged,
							// so only the flag checks below count toward it.
							SetClearState2();
							foreach (int iVal in EnumEx.GetEnabledFlags((TEnum)Enum.ToObject(typeof(TEnum), value)))
							{
								// Checks by flag value, so each enabled flag lands on the row
								// holding that value.
								bChanged |= SetCheckStateByValue(iVal, true);
							}
						}
					}
					else
					{
						// Any other type, such as long or string, is rejected, and the finally
						// block still resets the suppression flag.
						throw new ArgumentException("Value is of an unknown type", "value");
					}


				}
				catch (Exception)
				{
					throw;
				}
				finally
				{
					// Cleared before OnValueChanged, which would otherwise return without raising
					// the event.
					_bDontRaiseValueChangedEvent = false;
					// 如果值有改變過, 則送出事件
					if (bChanged)
					{
						OnValueChanged();
					}
				}
				
			}
		}

		/// <summary>
		/// Occurs when the Value property changes.
		/// </summary>
        public event EventHandler ValueChanged;
		
		/// <summary>
		/// The table built by GenerateDataSource2, reached through the combo's DataSet.
		/// </summary>
		protected System.Data.DataTable DataSource
		{
			get
			{
				return (this.ultraCombo1.DataSource as DataSet).Tables[0];
			}
		}

		/// <summary>
		/// Index is a position among the grid's rows; returns the backing DataRow, or null when out
		/// of range.
		/// </summary>
		protected System.Data.DataRow GetDataRow( int index)
		{
			if (index < 0 || index >= ultraCombo1.Rows.Count)
				return null;
			return (ultraCombo1.Rows[index].ListObject as DataRowView).Row;
		}

		protected UltraGridRow GetUltraGridRow(int index)
		{
			if (index < 0 || index >= ultraCombo1.Rows.Count)
				return null;
			return ultraCombo1.Rows[index];
		}
		
		/// <summary>
		/// Linear scan of the table by integer value; returns the first match or null.
		/// </summary>
		protected System.Data.DataRow FindDataRow( int value)
		{
			foreach (System.Data.DataRow dr in DataSource.Rows)
			{
				if (Convert.ToInt32(dr[COL_VALUE]) == value)
					return dr;
			}
			return null;
		}

		/// <summary>
		/// Same search as FindDataRow, but over the grid rows.
		/// </summary>
		protected UltraGridRow FindUltraGridRow(int value)
		{
			foreach (UltraGridRow dr in ultraCombo1.Rows)
			{
				if (Convert.ToInt32(dr.Cells[COL_VALUE].Value) == value)
					return dr;
			}
			return null;
		}

		protected bool SetCheckState2(int index, bool bCheckState)
		{
			return SetCheckState2(GetUltraGridRow(index), bCheckState);
		}
		/// <summary>
		/// Writes through the grid cell and returns true only when the value really flips; a null
		/// row gives false.
		/// </summary>
		protected bool SetCheckState2(UltraGridRow row, bool bCheckState)
		{
			if (row != null && (bool)row.Cells[COL_SELECTED].Value != bCheckState)
			{
				row.Cells[COL_SELECTED].Value = bCheckState;
				return true;
			}
			return false;
		}

		protected bool SetCheckState(int index, bool bCheckState)
		{
			return SetCheckState(GetDataRow(index), bCheckState);
		}

		protected bool SetCheckStateByValue(int value, bool bCheckState)
		{
			return SetCheckState(FindDataRow(value), bCheckState);
		}

		/// <summary>
		/// DataRow counterpart of SetCheckState2, writing the table column directly.
		/// </summary>
		protected bool SetCheckState(System.Data.DataRow dr, bool bCheckState)
		{
			if (dr != null && (bool)dr[COL_SELECTED] != bCheckState)
			{
				dr[COL_SELECTED] = bCheckState;
				return true;
			}
			return false;
		}

		/// <summary>
		/// Table-level form of SetClearState2: checks the value-0 row, unchecks all others, and
		/// reports whether anything flipped.
		/// </summary>
		protected bool SetClearState()
		{
			System.Data.DataTable dt = DataSource;
			int index = 0;
			bool bChanged = false;
			foreach (System.Data.DataRow dr in dt.Rows)
			{
				if (Convert.ToInt32(dr[COL_VALUE]) == 0)
				{
					bChanged |= SetCheckState(dr, true);
				}
				else
				{
					bChanged |= SetCheckState(dr, false);
				}
				index++;
			}
			return bChanged;
		}

        /// <summary>
        /// Example with None, A and B where A and B are checked: None becomes checked, A and B
        /// become unchecked, and the result is true.
        /// </summary>
        protected bool SetClearState2()
        {
            bool bChanged = false;
            foreach (var dr in ultraCombo1.Rows)
            {
                if (Convert.ToInt32(dr.Cells[COL_VALUE].Value) == 0)
                {
                    bChanged |= SetCheckState2(dr, true);
                }
                else
                {
                    bChanged |= SetCheckState2(dr, false);
                }
            }
            return bChanged;
        }

		/// <summary>
		/// object.Equals on boxed enums matches only when key is a TEnum of the same value. The
		/// table index i is passed on as a grid row index, and the scan stops at the first row
		/// whose state actually changes.
		/// </summary>
		protected bool SetCheckState(Enum key, bool bCheckState)
		{
			System.Data.DataTable dt = DataSource;
			bool bChanged = false;
			for (int i = 0; i < dt.Rows.Count; i++)
			{
				if (object.Equals((Enum)dt.Rows[i][COL_VALUE], key))
				{
					if (SetCheckState(i, bCheckState))
					{
						bChanged = true;
						break;
					}
				}
			}
			return bChanged;
		}


		void ultraCombo1_SizeChanged(object sender, EventArgs e)
		{
			Height = ultraCombo1.Height;
		}

		/// <summary>
		/// Raises ValueChanged with EventArgs.Empty unless the Value setter is suppressing it.
		/// </summary>
		protected void OnValueChanged()
		{
			if (_bDontRaiseValueChangedEvent)
				return;
			// 送出事件
			if (ValueChanged != null)
			{
				ValueChanged(this, EventArgs.Empty);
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
            this.ultraCombo1 = new global::Infragistics.Win.UltraWinGrid.UltraCombo();
            ((System.ComponentModel.ISupportInitialize)(this.ultraCombo1)).BeginInit();
            this.SuspendLayout();
            // 
            // ultraCombo1
            // 
            this.ultraCombo1.CheckedListSettings.CheckStateMember = "";
            this.ultraCombo1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ultraCombo1.Location = new System.Drawing.Point(0, 0);
            this.ultraCombo1.Name = "ultraCombo1";
            this.ultraCombo1.Size = new System.Drawing.Size(209, 22);
            this.ultraCombo1.TabIndex = 0;
            this.ultraCombo1.Text = "ultraCombo1";
            // 
            // EnumFlagsComboControlBase
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.ultraCombo1);
            this.Name = "EnumFlagsComboControlBase";
            this.Size = new System.Drawing.Size(209, 27);
            ((System.ComponentModel.ISupportInitialize)(this.ultraCombo1)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
    }
}
