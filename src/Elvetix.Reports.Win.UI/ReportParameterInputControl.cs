/*
 * Lets the user edit a set of report parameter values in one grid, with one row per parameter
 * definition. Setting ReportParameterDefinitions builds a DataTable whose Tag column holds each
 * definition object. The grid's InitializeRow handler then picks an editor for each row from the
 * definition's value type, valid values and multi-value flag. TrySetValue and TryGetValue convert
 * between cell contents and string-list input values, and reading values or validating first
 * forces the grid out of edit mode. When a value cell leaves edit mode, dependent parameters are
 * re-read from SsrsReport and their rows rebuilt, and UpdateEditValueRowStates recomputes which
 * rows and cells accept edits.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Windows.Forms;
using System.IO;
using System.Collections;
using System.Collections.Generic;

using Elvetix.Core.Templates;

using Elvetix.Core;
using Elvetix.Core.Win.UI;
using Elvetix.Contracts.Data.Reports;
using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinGrid;
using System.Linq;
using TalriTia.Core;
using TalriTia.Reports.Sql;
using Appearance = Infragistics.Win.Appearance;
using ColumnStyle = Infragistics.Win.UltraWinGrid.ColumnStyle;

namespace Elvetix.Reports.Win.UI
{
    /// <summary>
    /// User control for updating the values of a set of report parameters.
    /// </summary>
    public partial class ReportParameterInputControl : UserControl
    {
        /// <summary>
        /// For the results of TryGetValue to provide a little more information to the caller.
        /// </summary>
        public enum GetValueResult
        {
            /// <summary>
            /// TryGetValue returns only the other four members.
            /// </summary>
            Unspecified,
            OK,
            BlankNotAllowed,
            NullNotAllowed,
            InvalidValueType
        }

        public ReportParameterInputControl()
        {
            this.InitializeComponent();
            this.ultraGrid1.Text = "Report Input Parameters";
            // One ValueList holding the two booleans is built once here and assigned to every
            // Boolean row in InitializeRow, so all such rows share it.
            this._vlBoolean = new ValueList();
            this._vlBoolean.ValueListItems.Add(true, bool.TrueString);
            this._vlBoolean.ValueListItems.Add(false, bool.FalseString);
            ZenneRixUiHelper.SetupGridSharedDisplayLayout(this.ultraGrid1);

            // This appearance is cloned each time before it is assigned to a cell in
            // InitializeRow, so no two cells share one appearance object.
            this.ValueToUseAppearance = ZenneRixUiHelper.SuccessAppearanceBase;
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int ProfileId
        {
            get { return _profileId; }
            set { _profileId = value; }
        }

        /// <summary>
        /// UpdateDependentFields returns at once while this is null, so dependent parameters are
        /// only refreshed when a report has been supplied.
        /// </summary>
        internal Report SsrsReport { get; set; }


        /// <summary>
        ///Whether template values are entered with template strings instead of statically entered values.  In the later case these static values
        ///are saved as templates as well.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.DefaultValue(false)]
        public bool AllowTemplateValues { get; set; }

        /// <summary>
        /// Passed to the template editor dialog that opens when a Dynamic Value cell enters edit
        /// mode.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Elvetix.Core.Win.UI.Templates.TemplateEditorMenuManager TemplateEditorMenu { get; set; }

        /// <summary>
        /// These strings are both the DataTable column names built in ConvertToDataTable and the
        /// grid column keys. The Tag column carries the definition object itself, and IsNull
        /// carries the per-row NULL flag.
        /// </summary>
        const string COL_PROMPT = "PromptText";
        const string COL_VALUE = "CurrentValue";
        const string COL_TEMPLATE = "TemplateValue";
        const string COL_IS_NULL = "IsNull";
        const string COL_TAG = "Tag";

        #region Private fields

        private int _profileId;
        /// <summary>
        /// The setter below replaces the whole array, while UpdateReportParameterDefinition swaps
        /// single entries in place.
        /// </summary>
        private ReportParameterFieldDefinition[] _parameterDefinitions;
        private Appearance ValueToUseAppearance;

        #endregion

        #region Public Properties

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ReportParameterFieldDefinition[] ReportParameterDefinitions
        {
            get { return this._parameterDefinitions; }
            set
            {
                // Removing the handler before adding it back at the end keeps exactly one
                // CellChange subscription no matter how often the setter runs, and keeps the
                // handler quiet while the table is rebuilt.
                this.ultraGrid1.CellChange -= ultraGrid1_CellChange;

                this._parameterDefinitions = value;
                // SetDefaultValues relies on the per-row editors that InitializeRow creates. For
                // example, a multi-value row with valid values needs its UltraComboEditor before
                // TrySetValue can check items.
                this.ultraGrid1.DataSource = this.ConvertToDataTable( this._parameterDefinitions );
                this.SetDefaultValues();
                // Runs after the defaults because TrySetValue can turn on a row's NULL flag, and
                // that flag decides which value cells are editable.
                this.UpdateEditValueRowStates();

                this.ultraGrid1.CellChange += ultraGrid1_CellChange;
            }
        }

        /// <summary>
        /// Replaces the definition of a parameter and refreshes its row, keeping the current value when it is still valid.
        /// </summary>
        /// <param name="def"></param>
        /// <returns></returns>
        public bool UpdateReportParameterDefinition( ReportParameterFieldDefinition def )
        {
            // A null definition changes nothing.
            if ( def == null )
                return false;

            // The handler is re-attached in the finally block, so it comes back even if the update
            // throws.
            this.ultraGrid1.CellChange -= ultraGrid1_CellChange;
            try
            {
                // Matching is case-insensitive, as in FindSettingRow. Storing the new definition
                // here means UpdateEditValueRowStates and later lookups see it.
                var index = Array.FindIndex<ReportParameterFieldDefinition>( this._parameterDefinitions, (d) => d.ParameterFieldName.Equals( def.ParameterFieldName, StringComparison.OrdinalIgnoreCase ) );
                this._parameterDefinitions[ index ] = def;

                var row = this.FindSettingRow( def.ParameterFieldName );

                if ( row != null )
                {
                    ReportParameterInputValue value;
                    // The current value is read before the Tag is replaced and the row
                    // re-initialised, because re-initialising rebuilds the editors and gives date
                    // rows a fresh value.
                    var result = this.TryGetValue( row, out value );

                    // InitializeRow and TrySetValue both read the definition from this cell, so it
                    // must be updated before the refresh.
                    row.Cells[ COL_TAG ].Value = def;

                    //  Need to refresh value list, reset the value...
                    this.forceReinitializeRow = true;
                    // InitializeRow ignores re-initialisation unless this one-shot flag is set,
                    // and it clears the flag on use.
                    row.Refresh( RefreshRow.FireInitializeRow );
                    // The old values are re-applied against the new editors. Example: a
                    // multi-value row had A and B checked and the new valid values contain only B;
                    // TrySetValue finds no item for A, so only B stays checked.
                    if ( value != null && result == GetValueResult.OK )
                    {
                        TrySetValue( row, value.Values );
                    }
                    else
                    {
                        // When the old value was invalid or could not be read, the new
                        // definition's defaults are used instead.
                        TrySetValue( row, def.DefaultValues );
                    }
                }
            }
            finally
            {
                this.ultraGrid1.CellChange += ultraGrid1_CellChange;
            }


            return false;
        }

        /// <summary>
        /// A null row gives null. Otherwise the definition is cast from the Tag cell.
        /// </summary>
        private static ReportParameterFieldDefinition GetParameterDefinition(UltraGridRow row)
        {
            if (row == null)
                return null;

            return (ReportParameterFieldDefinition)row.Cells[COL_TAG].Value;
        }


        /// <summary>
        /// Linear, case-insensitive scan over the data rows. Returns null when no row's definition
        /// has that name.
        /// </summary>
        private UltraGridRow FindSettingRow( string fieldName )
        {
            foreach ( UltraGridRow row in this.ultraGrid1.Rows )
            {
                if ( row.IsDataRow )
                {
                    ReportParameterFieldDefinition def = GetParameterDefinition( row );
                    if ( def != null && def.ParameterFieldName.Equals( fieldName, StringComparison.OrdinalIgnoreCase ) )
                    {
                        return row;
                    }
                }
            }

            return null;
        }

        /// <summary>
        /// Searches the definitions array rather than the grid, so it sees replacements made by
        /// UpdateReportParameterDefinition. Returns null when no array is set or no name matches.
        /// </summary>
        private ReportParameterFieldDefinition GetReportParameterDefinition( string parameterName )
        {
            if ( this.ReportParameterDefinitions == null )
                return null;

            foreach ( ReportParameterFieldDefinition def in this.ReportParameterDefinitions )
            {
                if ( string.Equals( def.ParameterFieldName, parameterName, StringComparison.OrdinalIgnoreCase ) )
                {
                    return def;
                }
            }

            return null;
        }

        /// <summary>
        /// Pushes each definition's DefaultValues into its row. Rows without defaults receive
        /// DBNull through TrySetValue.
        /// </summary>
        public void SetDefaultValues()
        {
            foreach ( UltraGridRow row in this.ultraGrid1.Rows )
            {
                var def = ( ReportParameterFieldDefinition ) row.Cells[ COL_TAG ].Value;
                this.TrySetValue( row, def.DefaultValues );
            }
        }

        private ValueList _vlBoolean;
        /// <summary>
        /// One-shot flag read and cleared by ultraGrid1_InitializeRow. It lets a single RefreshRow
        /// call rebuild a row's editors.
        /// </summary>
        private bool forceReinitializeRow;

        private bool TrySetValue(UltraGridRow row, List<string> values)
        {
            // A null list stays null, so the row's value is cleared to DBNull.
            return this.TrySetValue( row, values == null ? null : values.ToArray() );
        }

        /// <summary>
        /// The value is written in one of three shapes, chosen by the definition: DBNull for no
        /// values, an array of item data values or a List of strings for multi-value rows, or a
        /// single scalar otherwise. TryGetValue and MultiValueDataFilter expect exactly these
        /// shapes.
        /// </summary>
        private bool TrySetValue(UltraGridRow row, string[] values)
        {
            var def = ( ReportParameterFieldDefinition ) row.Cells[ COL_TAG ].Value;
            var cell = row.Cells[ COL_VALUE ];

            // Empty input clears the cell. A NULL flag set earlier is left as it is.
            if (values == null || values.Length == 0)
            {
                cell.Value = DBNull.Value;
            }
            else if (def.AllowMultipleValues)
            {
                if (def.ValidValues != null && def.ValidValues.Length > 0)
                {
                    //  Set checkboxes for picking multiple valid values
                    var combo = ( UltraComboEditor ) cell.EditorComponent;
                    // All items are cleared first so that only the supplied values end up checked.
                    combo.SetCheckState(CheckState.Unchecked);

                    //  Check each one specified
                    var valuesToUse = new List<object>();
                    // Each input value is matched to the first combo item whose data value has the
                    // same text, ignoring case under the current culture; unmatched values are
                    // dropped. Example: input {"b","x"} against items "A","B" gives {"B"}.
                    foreach (var value in values)
                    {
                        foreach( ValueListItem item in combo.Items )
                        {
                            if ( string.Equals( Convert.ToString( item.DataValue ), value, StringComparison.CurrentCultureIgnoreCase ) )
                            {
                                valuesToUse.Add( item.DataValue );
                                break;
                            }
                        }
                    }

                    // The object array is what TryGetValue later reads back through
                    // IEnumerable<object>.
                    cell.Value = valuesToUse.ToArray();
                }
                else
                {
                    //  Free form multivalue entry
                    cell.Value = new List<string>(values);
                }
            }
            else
            {
                //  Not a multivalue parameter.
                if (cell.ValueList != null && cell.ValueList.ItemCount > 0)
                {
                    //  There is a ValueList.  Make sure the value is in the list
                    bool bInList = false;
                    // Only the first value is used, and it is compared case-sensitively with the
                    // text form of each list item. For the boolean list, "True" matches the item
                    // holding true.
                    for (int i = 0; i < cell.ValueList.ItemCount; i++)
                    {
                        if (string.Equals(Convert.ToString(cell.ValueList.GetValue(i)), values[0]))
                        {
                            bInList = true;
                            break;
                        }
                    }

                    // A value missing from the list clears the cell rather than storing text the
                    // dropdown cannot show.
                    if (bInList)
                    {
                        cell.Value = values[0];
                    }
                    else
                    {
                        cell.Value = DBNull.Value;
                    }
                }
                else
                {
                    //  No ValueList
                    switch (def.ValueType)
                    {
                        case ReportParameterValueType.Date:
                        case ReportParameterValueType.DateTime:

                            if (string.IsNullOrEmpty(values[0]))
                            {
                                cell.Value = DBNull.Value;
                            }
                            else
                            {
                                // DateTimeOffset.Parse takes a string with no offset as local
                                // time, then the value is converted to a local DateTime. A string
                                // it cannot parse throws FormatException, which is not caught
                                // here.
                                cell.Value = DateTimeOffset.Parse(values[0]).LocalDateTime;
                            }

                            break;

                        default:
                            // A null first element clears the cell. On rows that show a NULL
                            // checkbox, it also ticks that box and recomputes states, so the value
                            // cell becomes read-only.
                            if ( values[ 0 ] == null )
                            {
                                cell.Value = DBNull.Value;
                                if ( this.HasNullCheckbox( def ) )
                                {
                                    row.Cells[ COL_IS_NULL ].Value = true;
                                    this.UpdateEditValueRowStates();
                                }
                            }
                            else
                            {
                                cell.Value = values[ 0 ];
                            }
                            break;
                    }
                }
            }

            return true;
        }

        /// <summary>
        /// Checks that a serialized single value parses as its declared type, using the current
        /// culture. Null passes. Strings always pass. Any type without a case here, File among
        /// them, yields false for a non-null value. Example: "12" passes for Integer and "abc"
        /// fails.
        /// </summary>
        private bool IsValueTypeCorrect( ReportParameterValueType valueType, string value )
        {
            if ( value == null || Convert.IsDBNull( value ) )
                return true;

            switch ( valueType )
            {
                case ReportParameterValueType.Boolean:
                    bool bValue;
                    return bool.TryParse( value, out bValue );
                    
				case ReportParameterValueType.Date:
                case ReportParameterValueType.DateTime:
                    DateTime dtValue;
                    return DateTime.TryParse( value, out dtValue );

                case ReportParameterValueType.Time:
                    TimeSpan tsValue;
                    return TimeSpan.TryParse( value, out tsValue );

                case ReportParameterValueType.Integer:
                    int iValue;
                    return int.TryParse( value, out iValue );

                case ReportParameterValueType.Float:
                    float fValue;
                    return float.TryParse( value, out fValue );

                case ReportParameterValueType.String:
                    return true;
            }

            return false;
        }


        /// <summary>
        /// A missing row, a set NULL flag, or an empty value cell all count as null.
        /// UpdateEditValueRowStates uses this to test dependencies.
        /// </summary>
        private bool IsParameterValueNull( string reportParameterName )
        {
            var row = this.FindSettingRow( reportParameterName );
            if ( row == null )
                return true;

            if ( this.IsNullSet( row ) )
                return true;


            var value = row.Cells[ COL_VALUE ].Value;
            return value == null || Convert.IsDBNull( value );
        }

        private bool IsNullSet( UltraGridRow row )
        {
            // The flag column is created as bool, and ConvertToDataTable starts every row at
            // false.
            return Convert.ToBoolean( row.Cells[ COL_IS_NULL ].Value );
        }


        /// <summary>
        /// Unlike IsParameterValueNull, a missing row here counts as not null.
        /// </summary>
        private bool IsNullSet( string parameterName )
        {
            var row = this.FindSettingRow( parameterName );
            if ( row == null )
                return false;

            return this.IsNullSet( row );
        }

        private bool HasNullCheckbox( ReportParameterFieldDefinition def )
        {
            // Only nullable, single-value parameters without a valid-value list get a checkbox.
            // Nullable list parameters can offer DBNull as a list item instead, as InitializeRow
            // shows.
            return def.AllowNull && !def.HasValidValues && !def.AllowMultipleValues;
        }

        /// <summary>
        /// Builds the input value in priority order: a non-empty template, then the NULL flag, then
        /// an empty cell, then multi-value contents, then a single serialized value. It then
        /// applies the blank and null rules from the definition.
        /// </summary>
        private GetValueResult TryGetValue(UltraGridRow row, out ReportParameterInputValue value)
        {
            value = null;
            value = new ReportParameterInputValue();

            var def = (ReportParameterFieldDefinition)row.Cells[COL_TAG].Value;
            value.ValueType = def.ValueType;
            value.Name = def.ParameterFieldName;

            // A non-empty template wins outright. The static value is ignored and the blank and
            // null checks are skipped by the early OK return.
            if ( this.AllowTemplateValues )
            {
                var templateValue = Convert.ToString( row.GetCellValue( COL_TEMPLATE ) );
                if ( !string.IsNullOrEmpty( templateValue ) )
                {
                    value.TemplateValue = templateValue;
                    return GetValueResult.OK;
                }
            }

            var cell = row.Cells[ COL_VALUE ];
            var valueObject = row.GetCellValue( COL_VALUE );

            var values = new List<string>();

            // A ticked NULL flag leaves Values empty and sets Value to null further down.
            if ( this.IsNullSet( row ) )
            {
                values = null;
            }
            else if ( Convert.IsDBNull( valueObject ) || valueObject == null )
            {
                // An empty cell is recorded as one null element, not as an empty list.
                values.Add( null );
            }
            else if ( def.AllowMultipleValues )
            {
                if ( def.HasValidValues )
                {
                    // Checked combo values come back as the object array TrySetValue stored.
                    // DBNull items become null entries.
                    var valueList = valueObject as IEnumerable<object>;
                    if ( valueList != null )
                    {
                        foreach ( var item in valueList )
                        {
                            if ( Convert.IsDBNull( item ) )
                            {
                                values.Add( null );
                            }
                            else
                            {
                                values.Add( Convert.ToString( item ) );
                            }
                        }
                    }
                }
                else
                {
                    // Free-form multi-value cells hold the List of strings written by TrySetValue
                    // or by the multi-value dialog.
                    var valueList = valueObject as List<string>;
                    if ( valueList != null )
                    {
                        values.AddRange( valueList );
                    }
                }
            }
            else
            {
                // The definition turns the typed cell value into a string, which must then parse
                // as the declared type. Otherwise the row reports InvalidValueType.
                var stringValue = def.SerializeValue( valueObject );
                if ( !this.IsValueTypeCorrect( def.ValueType, stringValue ) )
                {
                    return GetValueResult.InvalidValueType;
                }

                // A null serialization leaves Values empty.
                if ( stringValue != null )
                {
                    values.Add( stringValue );
                }
            }

            if (values == null)

                value.Value = null;
            else
                value.Values.AddRange(values);

            // Hidden parameters skip both checks. For visible ones, the blank rule is tested
            // before the null rule, so a value that is both reports BlankNotAllowed.
            if (!def.Hidden)
            {
                if (!def.AllowBlank && value.IsBlank)
                {
                    return GetValueResult.BlankNotAllowed;
                }

                if (!def.AllowNull && value.IsNull)
                {
                    return GetValueResult.NullNotAllowed;
                }
            }

            return GetValueResult.OK;
        }

        public bool ValidateValues(bool bShowErrorMessage)
        {

            //  Make sure any edited data in the grid goes to its underlying object.
            this.ultraGrid1.PerformAction(UltraGridAction.ExitEditMode);

            // Stops at the first row that fails, so at most one message is shown per call.
            foreach (UltraGridRow row in this.ultraGrid1.Rows)
            {
                // The definition is read from the bound DataRow here. Its PromptText names the
                // parameter in the message.
                var drView = row.ListObject as DataRowView;
                var def = (ReportParameterFieldDefinition)drView.Row[COL_TAG];
                ReportParameterInputValue value;
                var result = this.TryGetValue( row, out value );
                if (result != GetValueResult.OK)
                {
                    var messageFormat = string.Empty;
                    switch (result)
                    {
                        // Only blank values get their own wording. Null and type failures share
                        // the generic message.
                        case GetValueResult.BlankNotAllowed:
                            messageFormat = "The {0} is not allowed to be empty.";
                            break;
                        default:
                            messageFormat = "Invalid data for {0}";
                            break;
                    }

                    if ( bShowErrorMessage )
                        MessageBox.Show( this, string.Format( messageFormat, def.PromptText ), "Invalid Input", MessageBoxButtons.OK, MessageBoxIcon.Error );
                    return false;
                }
            }

            return true;
        }


        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ReportParameterInputValue[] ReportParameterInputValues
        {
            // Rows that fail TryGetValue are left out without notice, so the array can be shorter
            // than the definitions. Hidden parameters are included when they pass.
            get
            {
                var inputValues = new List<ReportParameterInputValue>();

                //  Make sure any edited data in the grid goes to its underlying object.
                this.ultraGrid1.PerformAction(UltraGridAction.ExitEditMode);

                foreach (UltraGridRow row in this.ultraGrid1.Rows)
                {
                    ReportParameterInputValue value;
                    var result = this.TryGetValue( row, out value );
                    if ( result == GetValueResult.OK && value != null )
                    {
                        inputValues.Add( value );
                    }
                }

                return inputValues.ToArray();
            }
            set
            {
                // Values are matched to rows by name, ignoring case, and names without a row are
                // skipped. Templates are written only when AllowTemplateValues is on.
                if ( value != null )
                {
                    foreach ( var v in value )
                    {
                        var row = this.FindSettingRow( v.Name );
                        if ( row == null )
                            continue;

                        this.TrySetValue( row, v.Values );
                        if ( this.AllowTemplateValues )
                            row.Cells[ COL_TEMPLATE ].Value = v.TemplateValue;
                    }
                }

                // States are recomputed even when null is assigned.
                this.UpdateEditValueRowStates();
            }
        }

        #endregion

        #region Load Grid


        /// <summary>
        /// The value column is typed object because it holds DateTime, scalar, object-array or List
        /// values depending on the row. Each row starts with an empty value and template and a
        /// false NULL flag. A null array still yields the five columns, so the layout handler can
        /// find its keys.
        /// </summary>
        private DataTable ConvertToDataTable( ReportParameterFieldDefinition[] fieldDefinitions )
        {
            var dt = new DataTable();
            dt.Columns.Add( COL_PROMPT, typeof( string ) );
            dt.Columns.Add( COL_VALUE, typeof( object ) );
            dt.Columns.Add( COL_TEMPLATE, typeof( string ) );
            dt.Columns.Add( COL_TAG, typeof( ReportParameterFieldDefinition ) );
            dt.Columns.Add( COL_IS_NULL, typeof( bool ) );

            if ( fieldDefinitions != null )
            {
                foreach ( ReportParameterFieldDefinition def in fieldDefinitions )
                {
                    dt.Rows.Add( new object[] { def.PromptText, null, null, def, false, } );
                }
            }

            return dt;
        }


        #endregion

        #region Grid Events

        /// <summary>
        /// Shows the columns in the order Prompt, Value, Template, NULL through the iCol counter.
        /// AllowTemplateValues is read here, when the layout initialises after a data source is
        /// assigned. It must therefore be set before ReportParameterDefinitions.
        /// </summary>
        private void ultraGrid1_InitializeLayout( object sender, InitializeLayoutEventArgs e )
        {
            e.Layout.Override.RowSelectors = DefaultableBoolean.False;

            this.ultraGrid1.DisplayLayout.AutoFitStyle = AutoFitStyle.ResizeAllColumns;

            var band = e.Layout.Bands[ 0 ];

            var iCol = 0;
            UltraGridColumn col = null;

            // PROMPT COLUMN
            col = band.Columns[ COL_PROMPT ];
            col.Hidden = false;
            // Clicking a prompt selects the row instead of editing the text.
            col.CellClickAction = CellClickAction.RowSelect;
            col.Header.Caption = "Field Name";
            col.Header.VisiblePosition = iCol++;


            // VALUE COLUMN
            col = band.Columns[ COL_VALUE ];
            col.Header.Caption = this.AllowTemplateValues ? "Static Value" : "Value";
            col.Hidden = false;
            col.Header.VisiblePosition = iCol++;

            // TEMPLATE COLUMN
            col = band.Columns[ COL_TEMPLATE ];
            col.Hidden = !this.AllowTemplateValues;
            col.CellClickAction = CellClickAction.Edit;
            col.Header.Caption = "Dynamic Value";
            col.Header.VisiblePosition = iCol++;
    

            // IS_NULL COLUMN
            col = band.Columns[ COL_IS_NULL ];
            // The NULL column starts hidden at a fixed 40-pixel width. It is shown only when some
            // visible parameter gets a checkbox.
            col.Hidden = true;
            col.Header.Caption = "NULL";
            col.Width = 40;
            col.MinWidth = col.Width;
            col.MaxWidth = col.Width;
            col.Header.VisiblePosition = iCol++;

            //  Only show this column if there are null checkboxes
            if ( this.ReportParameterDefinitions != null )
            {
                foreach ( var parameter in this.ReportParameterDefinitions )
                {
                    if ( !parameter.Hidden && this.HasNullCheckbox( parameter ) )
                    {
                        col.Hidden = false;
                        break;
                    }
                }
            }

            // Sized to the prompts of the visible rows and the header text.
            band.Columns[ COL_PROMPT ].PerformAutoResize( PerformAutoSizeType.VisibleRows, AutoResizeColumnWidthOptions.IncludeHeader );
        }

        /// <summary>
        /// Editor setup runs only on a row's first initialisation or when forced. The
        /// template/value highlighting at the end runs on every call that does not return early.
        /// </summary>
        private void ultraGrid1_InitializeRow( object sender, InitializeRowEventArgs e )
        {
            if ( !e.ReInitialize || this.forceReinitializeRow )
            {
                this.forceReinitializeRow = false;

                var dr = ( e.Row.ListObject as DataRowView ).Row;
                // Cleared for date rows so that a valid-value list does not replace their calendar
                // style with a dropdown style below.
                var stringValue = true;

                var def = (ReportParameterFieldDefinition)dr[COL_TAG];
                // Hidden parameters get no editors, and the return also skips the highlighting
                // block.
                if (def.Hidden)
                {
                    e.Row.Hidden = true;
                    return;
                }

                var colIsNull = e.Row.Cells[ COL_IS_NULL ];
                // Rows without a checkbox get a read-only text editor whose filter displays empty
                // text instead of the stored false.
                if (this.HasNullCheckbox(def))
                {
                    colIsNull.Style = ColumnStyle.CheckBox;
                }
                else
                {
                    colIsNull.Editor = new EditorWithText();
                    colIsNull.Editor.DataFilter = new NullValueColumnDataFilter();

                    colIsNull.Style = ColumnStyle.Edit;
                    colIsNull.Activation = Activation.NoEdit;
                }

                // Un-hides rows in case a re-initialisation replaced a hidden definition with a
                // visible one.
                e.Row.Hidden = false;

                var colValue = e.Row.Cells[ COL_VALUE ];

                switch (def.ValueType)
                {
                    case ReportParameterValueType.Boolean:
                        colValue.Style = ColumnStyle.DropDownList;
                        colValue.ValueList = this._vlBoolean;
                        break;

                    case ReportParameterValueType.Date:
                        colValue.Style = ColumnStyle.DropDownCalendar;
                        // Date rows start at today and DateTime rows at the current time.
                        // SetDefaultValues or TrySetValue normally runs afterwards and may
                        // overwrite this, clearing it to DBNull when there are no defaults.
                        colValue.Value = DateTime.Today;
                        stringValue = false;
                        break;

                    case ReportParameterValueType.DateTime:
                        colValue.Style = ColumnStyle.DateTime;
                        colValue.Value = DateTime.Now;
                        stringValue = false;
                        break;

                    case ReportParameterValueType.File:
                        colValue.Style = ColumnStyle.Edit;
                        break;

                    case ReportParameterValueType.String:
                        colValue.Style = ColumnStyle.Edit;
                        break;

                    case ReportParameterValueType.Integer:
                        colValue.Style = ColumnStyle.Integer;
                        break;
                    case ReportParameterValueType.Float:
                        colValue.Style = ColumnStyle.Double;
                        break;
                    default:
                        colValue.Style = ColumnStyle.Edit;
                        break;
                }


                if (def.AllowMultipleValues)
                {
                    if (def.ValidValues != null && def.ValidValues.Length > 0)
                    {
                        //  Multivalue with a select control

                        var combo = new UltraComboEditor();
                        // Checked-list combo: its editor value is the set of checked items, shown
                        // separated by commas.
                        combo.CheckedListSettings.CheckBoxStyle = CheckStyle.CheckBox;
                        combo.CheckedListSettings.ItemCheckArea = ItemCheckArea.Item;
                        combo.CheckedListSettings.EditorValueSource = EditorWithComboValueSource.CheckedItems;
                        combo.CheckedListSettings.ListSeparator = ",";

                        foreach (var value in def.ValidValues)
                        {
                            // The data value is the valid value's Value, which is what TrySetValue
                            // matches input strings against. The display text is only shown to the
                            // user.
                            combo.Items.Add(value.Value, value.DisplayText);
                        }

                        colValue.EditorComponent = combo;
                    }
                    else
                    {
                        //  Multivalue but with no combo choices so use multivalue text box

                        colValue.Style = ColumnStyle.Default;
                        var editor = new EditorWithText();
                        // This editor only formats the list for display. Editing goes through the
                        // multi-value dialog, because BeforeEnterEditMode cancels inline edit mode
                        // for these cells.
                        editor.DataFilter = new MultiValueDataFilter();
                        colValue.Editor = editor;
                    }
                }
                else
                {
                    if (def.ValidValues != null && def.ValidValues.Length > 0)
                    {
                        //  USE VALUELIST
                        var list = new ValueList();
                        foreach (var value in def.ValidValues)
                        {
                            // Null valid values become DBNull items. They are dropped when
                            // AllowNull is off, and empty strings are dropped when AllowBlank is
                            // off. Example: valid values {null, "", "X"} with AllowNull false and
                            // AllowBlank true give the items "" and "X".
                            object v = value.Value;
                            if (v == null)
                                v = DBNull.Value;

                            if ((def.AllowNull || !(Convert.IsDBNull(v)))                                    //  If NULL is not allowed don't show DBNull for this parameter
                                && (def.AllowBlank || !(v is string) || !((string)v).Equals(string.Empty)))  //  If Blank is not allowed, don't show an empty string
                            {
                                list.ValueListItems.Add(v, value.DisplayText);
                            }
                        }

                        colValue.ValueList = list;
                        list.SelectedIndex = 0;

                        // DropDownList limits the value to list items. DropDown also allows typed
                        // text when the definition does not require an existing value.
                        if (stringValue)
                        {
                            if (def.MustChooseFromExistingValue)
                            {
                                colValue.Style = ColumnStyle.DropDownList;
                            }
                            else
                            {
                                colValue.Style = ColumnStyle.DropDown;
                            }
                        }
                    }
                }
            }

            // Highlighting uses the grid's active row, not the row being initialised. The template
            // cell is highlighted when it has text; otherwise the value cell is highlighted when
            // it has a value; the other cells are reset.
            if (this.AllowTemplateValues)
            {
                //  Highlight cells that have values
                var row = ultraGrid1.ActiveRow;
                if (row != null && row.IsDataRow)
                {
                    var colTemplate = row.Cells[COL_TEMPLATE];
                    var colValue = row.Cells[COL_VALUE];

                    var bHandled = false;
                    if (!Convert2.IsEmpty(colTemplate.Value))
                    {
                        // Cloned so each highlighted cell owns its own appearance object.
                        colTemplate.Appearance = (Appearance) ValueToUseAppearance.Clone();
                        bHandled = true;
                    }
                    else
                        colTemplate.Appearance.Reset();

                    if (!bHandled && !Convert2.IsEmpty(colValue.Value))
                    {
                        colValue.Appearance = (Appearance) ValueToUseAppearance.Clone();
                    }
                    else
                        colValue.Appearance.Reset();
                }

            }
        }

        private void multiValueFreeFormEditorDropDownButton_Click(object sender, EditorButtonEventArgs e)
        {
            var control = (MultiValueFreeformInputControl)((e.Button as DropDownEditorButton).Control);
        }

        private void multiValueFreeFormEditorDropDownButton_BeforeDropDown(object sender, BeforeEditorButtonDropDownEventArgs e)
        {
            var control = (MultiValueFreeformInputControl)((e.Button as DropDownEditorButton).Control);

            //  Called before the drop down occurs
        }

        private void multiValueFreeFormEditorDropDownButton_AfterCloseUp(object sender, EditorButtonEventArgs e)
        {
            var control = ( MultiValueFreeformInputControl ) ( ( e.Button as DropDownEditorButton ).Control );

            //  Called after the drop down has closed
        }


        
        #region Parameter Editors

        /// <summary>
        /// Template cells open a modal template editor in place of inline editing. Value cells with
        /// valid values or DateTime style drop their list open, but only when the Tab handler
        /// started the edit.
        /// </summary>
        private void ultraGrid1_AfterEnterEditMode( object sender, EventArgs e )
        {
            var cell = this.ultraGrid1.ActiveCell;

            if ( cell == null || !cell.IsDataCell )
                return;

            if ( cell.Column.Key.Equals( COL_TEMPLATE ) )
            {
                var factory = new TemplateEngine();
                var row = cell.Row;


                var title = Convert.ToString( row.GetCellValue( COL_PROMPT ) );
                var def = ( ReportParameterFieldDefinition ) row.GetCellValue( COL_TAG );
                // Example: prompt "Start" on a Date parameter gives the caption "Start (Date):".
                title = title + " (" + def.ValueType.ToString() + "):";

                var templateValue = Convert.ToString( row.Cells[ COL_TEMPLATE ].Value );
                using (var dlg = new Elvetix.Core.Win.UI.Templates.TemplateEditorDialog( this.TemplateEditorMenu ))
                {
                    dlg.StartPosition = FormStartPosition.CenterParent;
                    dlg.Caption = title;
                    ZenneRixUiHelper.ApplyControlTheme(dlg);
                    dlg.Template = templateValue;

                    // Only OK writes the edited template back. Cancel leaves the cell unchanged.
                    if ( dlg.ShowDialog( this ) == DialogResult.OK )
                    {
                        cell.Value = dlg.Template;
                    }
                }

                //  Force any changes to the editor to apply
                this.ultraGrid1.PerformAction(UltraGridAction.ExitEditMode);
            }
            else if ( cell.Column.Key.Equals(COL_VALUE) )
            {
                ReportParameterFieldDefinition def = cell.Row.Cells[COL_TAG].Value as ReportParameterFieldDefinition;
                //  Open the drop down when edit mode was entered from the keyboard

                if (def.HasValidValues || def.ValueType == ReportParameterValueType.DateTime)
                {
                    if (!cell.DroppedDown && _enteredEditModeFromKeyPress)
                    {
                        cell.DroppedDown = true;
                    }
                }
            }

            // Reset after every entry, so a later mouse-started edit does not drop the list open.
            this._enteredEditModeFromKeyPress = false;
        }

        /// <summary>
        /// Pushes this parameter's current value onto the report, asks the report for fresh
        /// definitions of each dependent, and rebuilds their rows. UpdateReportParameterDefinition
        /// keeps a dependent's value when it still reads back as OK.
        /// </summary>
        private void UpdateDependentFields( ReportParameterFieldDefinition def )
        {
            if ( this.SsrsReport == null )
            {
                return;
            }

            if ( def.Dependents == null )
            {
                return;
            }

            if ( def.Dependents.Length == 0 )
            {
                return;
            }

            // The full values getter is used, so this parameter must pass TryGetValue. Example: a
            // blank value on a row that disallows blanks is left out, and dependents are not
            // refreshed.
            var parameterValue = Array.Find<ReportParameterInputValue>( this.ReportParameterInputValues, ( v ) => v.Name.Equals( def.ParameterFieldName, StringComparison.OrdinalIgnoreCase ) );
            if ( parameterValue == null )
                return;

            //  We need to place the parameter value on the report, because the parameter value queries probably use report parameters as the inputs.
            this.SsrsReport.SetReportParameter( parameterValue );

            foreach ( var parameterName in def.Dependents )
            {
                // Each dependent's definition is created after SetReportParameter, so it reflects
                // the value just set.
                ReportParameterFieldDefinition dependentDefinition = this.SsrsReport.CreateReportParameterDefinition( parameterName );
                this.UpdateReportParameterDefinition( dependentDefinition ); 
            }


            this.UpdateEditValueRowStates();
        }



        private void ultraGrid1_AfterExitEditMode( object sender, EventArgs e )
        {
            var cell = this.ultraGrid1.ActiveCell;
            if (cell == null)
                return;

            var def = (ReportParameterFieldDefinition)cell.Row.Cells[COL_TAG].Value;


            if ( cell.Column.Key.Equals( COL_VALUE ) )
            {
                // Only DateTime-style cells are adjusted. Values typed without a kind are given
                // the local kind.
                if ( cell.Style == ColumnStyle.DateTime )
                { 
                    //  Give date/time values without a kind the local kind
                    var value = cell.Value;
                    if ( value is DateTime )
                    {
                        var dateTimeValue = ( DateTime ) value;
                        if ( dateTimeValue.Kind == DateTimeKind.Unspecified )
                        {
                            dateTimeValue = DateTime.SpecifyKind( dateTimeValue, DateTimeKind.Local );
                            // DateTime equality ignores Kind, so the local-kind value compares
                            // equal to the old one. Writing MaxValue first turns the second
                            // assignment into a real change.
                            cell.Value = DateTime.MaxValue;
                            cell.Value = dateTimeValue;
                        }
                    }
                }


                // Dependents are refreshed every time a value cell leaves edit mode, even when the
                // value did not change.
                this.UpdateDependentFields( def );
            }
        }

        private void ultraGrid1_CellChange( object sender, CellEventArgs e )
        {
            //  Toggling the NULL checkbox changes which value cells can be edited
            var def = ( ReportParameterFieldDefinition ) e.Cell.Row.Cells[COL_TAG].Value;

            // Only the NULL column matters here. Leaving edit mode commits the checkbox, so
            // IsNullSet sees the new state before editability is recomputed.
            if ( !e.Cell.Column.Key.Equals( COL_VALUE ) && e.Cell.Column.Key.Equals( COL_IS_NULL ) )
            {
                this.ultraGrid1.PerformAction( UltraGridAction.ExitEditMode );
                this.UpdateEditValueRowStates();
            }
        }

        private void ultraGrid1_AfterCellListCloseUp( object sender, CellEventArgs e )
        {
            if ( e.Cell.Column.Key.Equals( COL_VALUE ) )
            {
                // Committing as soon as a list closes raises AfterExitEditMode, so dependents
                // update right after a pick.
                this.ultraGrid1.PerformAction( UltraGridAction.ExitEditMode );
            }
        }


        #endregion



        /// <summary>
        /// For each definition, a set NULL flag makes the value cell read-only. A row with
        /// dependencies is made read-only while any dependency's value counts as null. When such a
        /// row's NULL flag is set, its row activation is left as it was.
        /// </summary>
        private void UpdateEditValueRowStates()
        {
            if ( this.ReportParameterDefinitions == null )
                return;

            foreach ( var def in this.ReportParameterDefinitions )
            {
                var row = this.FindSettingRow( def.ParameterFieldName );

                if ( !def.HasDependencies )
                {
                    //  This parameter has no dependencies so this control is always active
                    row.Activation = Activation.AllowEdit;
                    if ( this.IsNullSet( row ) )
                    {
                        row.Cells[ COL_VALUE ].Activation = Activation.NoEdit;
                    }
                    else
                    {
                        row.Cells[ COL_VALUE ].Activation = Activation.AllowEdit;
                    }
                }
                else
                {
                    //    This parameter has dependencies so this control is only active, if all the declared dependent parameter values are not null
                    var activate = true;
                    if ( this.IsNullSet( row ) )
                    {
                        row.Cells[ COL_VALUE ].Activation = Activation.NoEdit;
                    }
                    else
                    {
                        row.Cells[ COL_VALUE ].Activation = Activation.AllowEdit;
                        foreach ( var dependentParameterName in def.Dependencies )
                        {
                            // IsParameterValueNull treats a missing row, a set NULL flag or an
                            // empty cell as null. Example: with dependency Region empty, this row
                            // becomes NoEdit.
                            if ( this.IsParameterValueNull( dependentParameterName ) )
                            {
                                activate = false;
                                break;
                            }
                        }

                        row.Activation = activate ? Activation.AllowEdit : Activation.NoEdit;
                    }
                }
            }
        }

        private void ultraGrid1_ClickCell( object sender, ClickCellEventArgs e )
        {
        }

        private void ReportParameterInputControl_Load( object sender, EventArgs e )
        {

        }

        /// <summary>
        /// Free-form multi-value cells that are not Boolean are edited in a modal dialog instead of
        /// inline. A true return tells BeforeEnterEditMode to cancel the inline edit, and it is
        /// returned whether or not the dialog was accepted.
        /// </summary>
        private bool CheckIsMultiValueCell(UltraGridCell cell)
        {
            if (cell != null && cell.Column.Key.Equals(COL_VALUE))
            {
                var def = cell.Row.Cells[COL_TAG].Value as ReportParameterFieldDefinition;
                var value = cell.Row.Cells[COL_VALUE].Value;
                if (def.AllowMultipleValues && !def.HasValidValues && def.ValueType != ReportParameterValueType.Boolean)
                {
                    var dlg = new MultiValueInputDialog();
                    dlg.EditorControl.ParameterDefinition = def;
                    // An empty cell holds DBNull, so the dialog receives null rather than a list.
                    dlg.EditorControl.Values = value as List<string>;
                    dlg.Text = "Edit Parameter: " + def.PromptText;

                    var uie = cell.GetUIElement();
                    if (uie != null)
                    {
                        // Places the dialog 4 pixels below the cell, converted from grid
                        // coordinates to screen coordinates. When the cell has no UI element, it
                        // is centred on the parent instead.
                        var point = new System.Drawing.Point(uie.Rect.Left, uie.Rect.Bottom + 4);
                        point = this.ultraGrid1.PointToScreen(point);
                        dlg.StartPosition = FormStartPosition.Manual;
                        dlg.Location = point;
                    }
                    else
                        dlg.StartPosition = FormStartPosition.CenterParent;

                    if (dlg.ShowDialog(this) == DialogResult.OK)
                    {
                        // Only OK writes the edited list back into the value cell.
                        cell.Row.Cells[COL_VALUE].Value = dlg.EditorControl.Values;
                    }

                    return true;
                }
            }

            return false;
        }


        private void ultraGrid1_BeforeEnterEditMode(object sender, CancelEventArgs e)
        {
            var cell = this.ultraGrid1.ActiveCell;

            if (CheckIsMultiValueCell(cell))
            {
                e.Cancel = true;
            }
        }

        /// <summary>
        /// Track if the edit mode entrance was via keyboard directly into edit mode or if it was via tabbing.
        /// </summary>
        private bool _enteredEditModeFromKeyPress = false;
        /// <summary>
        /// Tab moves to the next row's value cell and opens it for editing, wrapping from the last
        /// row to the first. Example: with rows 0 to 2 and row 2 active, the new index is 0. In a
        /// one-row grid the index stays 0, so Tab keeps its default behaviour.
        /// </summary>
        private void ultraGrid1_KeyDown(object sender, KeyEventArgs e)
        {
            if ( e.KeyCode == Keys.Tab )
            {
                UltraGridRow activeRow = this.ultraGrid1.ActiveRow;
                if ( activeRow != null )
                {
                    this.ultraGrid1.PerformAction( UltraGridAction.ExitEditMode );

                    int newRowIndex = 0;

                    if ( activeRow.HasNextSibling() )
                    {
                        newRowIndex = activeRow.Index + 1;
                    }

                    if ( newRowIndex != activeRow.Index )
                    {
                        e.Handled = true;
                        this.ultraGrid1.ActiveRow = this.ultraGrid1.Rows[ newRowIndex ];

                        //  Put this row in edit mode so the user can change the value with the drop down option
                        this.ultraGrid1.ActiveCell = this.ultraGrid1.ActiveRow.Cells[COL_VALUE];
                        // Set before entering edit mode so AfterEnterEditMode knows to drop the
                        // list open.
                        this._enteredEditModeFromKeyPress = true;
                        this.ultraGrid1.PerformAction( UltraGridAction.EnterEditMode );
                    }
                }

            }
        }
        #endregion

        #region UI Helper Methods

        /// <summary>
        /// Select the first available row where the Value cell has input that hasn't been set to NULL.
        /// </summary>
        public bool EditFirstAvailableInputValue()
        {
            // CanEnterEditMode is false for cells or rows set to NoEdit, so rows blocked by a NULL
            // flag or by dependencies are passed over. Returns false when no row qualifies.
            foreach ( UltraGridRow row in this.ultraGrid1.Rows )
            {
                if ( row.IsDataRow )
                {
                    var cell = row.Cells[ COL_VALUE ];

                    if ( cell.CanEnterEditMode )
                    {
                        this.ultraGrid1.ActiveCell = cell;
                        this.ultraGrid1.PerformAction( UltraGridAction.EnterEditMode );
                        return true;
                    }
                }
            }

            return false;
        }
        #endregion

        #region Data Filters

        //  Used by the NULL column editor of rows without a NULL checkbox to display empty text
        private class NullValueColumnDataFilter : IEditorDataFilter
        {
            /// <summary>
            /// Shows empty text in place of the stored false flag when the value goes into the
            /// editor. Values in the other direction pass through unchanged.
            /// </summary>
            public object Convert(EditorDataFilterConvertArgs conversionArgs)
            {
                if (conversionArgs.Direction == ConversionDirection.OwnerToEditor && conversionArgs.Editor != null
                    && conversionArgs.Editor is EditorWithText)
                {
                    conversionArgs.Handled = true;
                    return string.Empty;
                }

                return conversionArgs.Value;
            }
        }

        private class MultiValueDataFilter : IEditorDataFilter
        {
            /// <summary>
            /// Shows a List of strings as one comma-separated line; for example {"a","b"} appears
            /// as "a, b". Any other value, DBNull included, is shown as empty, and editor-to-owner
            /// values pass through unchanged.
            /// </summary>
            public object Convert(EditorDataFilterConvertArgs conversionArgs)
            {
                if (conversionArgs.Direction == ConversionDirection.OwnerToEditor)
                {
                    conversionArgs.Handled = true;
                    var value = conversionArgs.Value as List<string>;
                    if (value != null)
                    {
                        return string.Join(", ", value.ToArray());
                    }

                    return null;
                }

                return conversionArgs.Value;
            }
        }
        #endregion
    }
}
