/*
 * Runs text templates. TemplateEngine holds the template text, the settings and a case-insensitive
 * table of named helper delegates. It parses the text into a TemplateDocument when first needed
 * and applies that document to a data object. Helpers are added one at a time, or found by
 * reflection on methods that carry HelperAttribute; TemplateHelpers supplies the built-in set that
 * both constructors register. At run time TryExecuteHelper picks the first overload whose
 * parameter count fits, injects the engine, construct and hash arguments, converts simple argument
 * types and invokes the helper. TemplateEngineSettings decides how values become text: escaping,
 * date formatting and time zone, byte encoding and culture.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Text;

using System.Data;
using System.Data.Common;
using System.Globalization;

namespace Elvetix.Core.Templates
{
    /// <summary>
    /// One engine keeps one cached parsed document, so repeated Execute calls on the same instance
    /// reuse that parse and only replace its execution context.
    /// </summary>
    public class TemplateEngine
    {
        /// <summary>
        /// The helper table must exist before RegisterBuiltInHelpers runs, because registration
        /// writes into _hshHelpers.
        /// </summary>
        public TemplateEngine()
        {
            Settings = new TemplateEngineSettings();

            // Helper names match without regard to case, so "Upper" and "upper" add to the same
            // overload list.
            this._hshHelpers = new Dictionary<string, List<Delegate>>(StringComparer.OrdinalIgnoreCase);


            GlobalConstants = new Dictionary<string, object>();
            RegisterBuiltInHelpers();
        }
        /// <summary>
        /// The text is only stored here; parsing waits for Compile, IsTemplate or Execute.
        /// </summary>
        public TemplateEngine(string template)
            : this()
        {
            Template = template;
        }

        /// <summary>
        /// Keys use the default case-sensitive string comparer, unlike the helper table; the
        /// private setter fixes the dictionary instance, but its contents can still be changed
        /// directly.
        /// </summary>
        public Dictionary<string, object> GlobalConstants { get; private set; }

        /// <summary>
        /// Adds or overwrites: a second call with an existing key replaces the value instead of
        /// throwing as Dictionary.Add would.
        /// </summary>
        public void AddGlobalConstant(string key, object value)
        {
            if (GlobalConstants.ContainsKey(key))
            {
                GlobalConstants[key] = value;
                return;
            }
            GlobalConstants.Add(key, value);
        }
        public void AddGlobalConstants(IEnumerable<KeyValuePair<string, object>> constantsToAdd)
        {
            // A null sequence is ignored, and when a key appears more than once the last value
            // wins.
            if (constantsToAdd == null)
            {
                return;
            }
            foreach (var keyValuePair in constantsToAdd)
            {
                AddGlobalConstant(keyValuePair.Key, keyValuePair.Value);
            }
        }

        /// <summary>
        /// Several delegates may share one name; they are kept in registration order, and
        /// TryExecuteHelper tries them as overloads in that order.
        /// </summary>
        public void RegisterHelper(string name, Delegate func)
        {
            if (string.IsNullOrEmpty(name))
            {
                throw new ArgumentNullException("name");
            }

            if (func == null)
            {
                throw new ArgumentNullException("func");
            }

            if (!_hshHelpers.ContainsKey(name))
            {
                _hshHelpers.Add(name, new List<Delegate>());
            }

            _hshHelpers[name].Add(func);
        }

        public bool HasHelperByName(string helperName)
        {
            return _hshHelpers.ContainsKey(helperName);
        }

        /// <summary>
        /// Returns false when no helper has this name or no overload takes the resulting argument
        /// count; otherwise returns true with the invoke result, even when that result is null.
        /// </summary>
        internal bool TryExecuteHelper(HelperConstruct helperConstruct, HelperConstruct.HashArgValues hashArgs, out object result, params object[] parameters)
        {
            result = null;



            // A null construct or a construct with an empty name is a caller error and throws
            // instead of returning false.
            if (helperConstruct == null)
            {
                throw new ArgumentNullException("helperConstruct");
            }
            string helperName = helperConstruct.Name;

            if (string.IsNullOrEmpty(helperName))
            {
                throw new ArgumentNullException("helperName");
            }
            if (!_hshHelpers.ContainsKey(helperName))
            {
                return false;
            }


            List<object> parameterList;
            // For each overload the caller's arguments come first, and the engine, the construct
            // and the hash arguments are appended in the order the method declares those types, so
            // such parameters line up only when declared after the ordinary ones.
            foreach (Delegate method in _hshHelpers[helperName])
            {
                //Method Signature Check
                ParameterInfo[] parameterInfo = method.Method.GetParameters();
                parameterList = new List<object>(parameters);
                foreach (ParameterInfo p in parameterInfo)
                {
                    // Types are matched exactly, so a parameter typed as a base class or interface
                    // of these types is not injected.
                    if (p.ParameterType.Equals(typeof(TemplateEngine)))
                    {
                        parameterList.Add(this);
                    }
                    else if (p.ParameterType.Equals(typeof(HelperConstruct)))
                    {
                        parameterList.Add(helperConstruct);
                    }
                    else if (p.ParameterType.Equals(typeof(HelperConstruct.HashArgValues)))
                    {
                        parameterList.Add(hashArgs);
                    }
                }
                // Overloads are chosen by count alone. With the two htmltable overloads and one
                // caller argument, the first gets 1 + 2 = 3 values for 3 parameters and is chosen;
                // with two caller arguments only the four-parameter one fits. A count match whose
                // conversion then fails throws instead of trying the next overload.
                if (parameterInfo.Length == parameterList.Count)
                {
                    //try to convert the parameter types
                    for ( int i = 0; i < parameterInfo.Length; i++ )
                    {
                        object parameter = parameterList[i];
                        // Null and DBNull values pass through unchanged; only real values are
                        // checked against the declared type.
                        if ( (parameter != null) && ( !Convert.IsDBNull(parameter) ) )
                        {
                            Type expectedType = parameterInfo[i].ParameterType;                            
                            Type actuallType = parameter.GetType();

                            object converted = null;
                            // A value that is already assignable, or any value for an object
                            // parameter, is kept. Otherwise only bool, int and string targets are
                            // converted, e.g. the string "5" for an int parameter becomes 5
                            // through Convert.ToInt32, and any other target type throws
                            // TemplateRuntimeException.
                            if ( expectedType != typeof(object) && !expectedType.IsAssignableFrom( actuallType ) )
                            {
                                if (expectedType == typeof(bool))
                                {
                                    converted = Convert.ToBoolean(parameter);
                                }
                                else if (expectedType == typeof(int))
                                {
                                    converted = Convert.ToInt32(parameter);
                                }
                                else if (expectedType == typeof(string))
                                {
                                    converted = Convert.ToString(parameter);
                                }
                                else
                                {
                                    throw new TemplateRuntimeException(string.Format("Helper: {0}.  Cannot convert value type {1} to {2}.", helperName, actuallType.Name, expectedType.FullName));
                                }
                                parameterList[i] = converted;
                            }
                        }
                    }
                    //try to execute the method....
                    if ( method.Method.IsStatic )
                    {
                        result = method.Method.Invoke(this, parameterList.ToArray());
                    }
                    else
                    {
                        result = method.Method.Invoke(method.Target, parameterList.ToArray());
                    }                    

                    // The first overload whose count fits ends the search, whatever the helper
                    // returned.
                    return true;
                }
            }
            return false;
        }



        /// <summary>
        /// Runs from each constructor, so the built-in helpers come first in their overload lists
        /// and any user helper with the same name is tried after them.
        /// </summary>
        private void RegisterBuiltInHelpers()
        {
            this.RegisterHelpersFromClass<TemplateHelpers>(HelperContext.Any);
        }



        public void RegisterHelpersFromClass<T>()
        {
            this.RegisterHelpersFromClass<T>(HelperContext.Any);
        }

        /// <summary>
        /// Collects the public static and instance methods of T, inherited ones included, that
        /// carry HelperAttribute directly or through attribute inheritance; every other method is
        /// skipped.
        /// </summary>
        public static List<System.Reflection.MethodInfo> GetHelperMethods<T>(HelperContext context = HelperContext.Any)
        {
            List<System.Reflection.MethodInfo> methodList = new List<System.Reflection.MethodInfo>();
            System.Reflection.MethodInfo[] methods =
                typeof(T).GetMethods(System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Static | System.Reflection.BindingFlags.Instance);
            foreach (var mi in methods)
            {
                var attributes = mi.GetCustomAttributes(typeof(HelperAttribute), true);
                if (attributes == null || attributes.Length == 0)
                {
                    continue;
                }
                methodList.Add(mi);
            }
            return methodList;
        }
        /// <summary>
        /// Each method is registered under the Name in its HelperAttribute, not under its method
        /// name, so several methods with one attribute name become one overload list. Each instance
        /// method gets its own new T from Activator, so T needs a public parameterless constructor
        /// and those helpers share no instance state.
        /// </summary>
        public void RegisterHelpersFromClass<T>(HelperContext context = HelperContext.Any)
        {
            var methodList = GetHelperMethods<T>(context);
            foreach (var mi in methodList)
            {
                // Index 0 is present because GetHelperMethods kept only methods that have the
                // attribute.
                HelperAttribute ha = (HelperAttribute)mi.GetCustomAttributes(typeof(HelperAttribute), true)[0];
                object target = null;
                if (!mi.IsStatic)
                {
                    target = Activator.CreateInstance<T>();
                }
                var del = TemplateUtils.CreateDynamicDelegate(mi, target);
                this.RegisterHelper(ha.Name, del);
            }
        }



        /// <summary>
        /// Returns the live table rather than a copy, so changes made through it change which
        /// helpers TryExecuteHelper sees.
        /// </summary>
        public Dictionary<string, List<Delegate>> GetHelpers()
        {
            return _hshHelpers;
        }

        #region Document Handling
        public string Template
        {
            get
            {
                return _template;
            }
            set
            {
                // Dropping the cached document makes the next Compile parse the new text.
                _template = value;
                _templateDocument = null;
            }
        }
        /// <summary>
        /// Parses if needed. Text that parses to no children, or to a single StaticConstruct,
        /// counts as plain text; any other result makes it a template.
        /// </summary>
        public bool IsTemplate
        {
            get
            {
                this.Compile();
                if (_templateDocument.Children.Count <= 0)
                {
                    return false;
                }
                if (_templateDocument.Children.Count == 1)
                {
                    if (_templateDocument.Children[0] is StaticConstruct)
                    {
                        return false;
                    }
                }
                return true;
            }
        }

        public TemplateEngineSettings Settings { get; private set; }

        /// <summary>
        /// Parses only when no document is cached, and hands this engine to the parser before Parse
        /// runs.
        /// </summary>
        public void Compile()
        {
            if (_templateDocument == null)
            {
                TemplateParser tp = new TemplateParser(Template);
                tp.ExecutionEngine = this;
                _templateDocument = tp.Parse();
            }
        }
        /// <summary>
        /// Each call builds a fresh execution context on the cached document, binds the root
        /// variable named by Settings.RootVarContextName, then sets data as the context value
        /// before Apply renders the text. Compile has to run first because the following steps
        /// write to the document it creates.
        /// </summary>
        public string Execute(object data)
        {
            this.Compile();
            _templateDocument.ExecutionContext = new TemplateExecutionContext(this, _templateDocument);
            _templateDocument.ContextValue = new VariableConstruct(this.Settings.RootVarContextName);
            _templateDocument.ExecutionContext.Value = data;
            return _templateDocument.Apply();
        }
        /// <summary>
        /// Builds a throwaway engine with default settings and the built-in helpers only to ask
        /// IsTemplate.
        /// </summary>
        public static bool IsTemplateText(string text)
        {
            TemplateEngine engine = new TemplateEngine(text);
            return engine.IsTemplate;
        }
        #endregion

        private string _template;
        /// <summary>
        /// Null until Compile runs, and set back to null by the Template setter.
        /// </summary>
        private TemplateDocument _templateDocument;
        /// <summary>
        /// Maps each helper name, case-insensitively, to its overload list; filled by the
        /// constructors and RegisterHelper.
        /// </summary>
        private Dictionary<string, List<Delegate>> _hshHelpers;
    }
    /// <summary>
    /// Decides how one engine turns values into output text and which root name templates use for
    /// the data.
    /// </summary>
    public class TemplateEngineSettings
    {
        private string _templateDocFormat;
        private string _rootVarContextName;

        public TemplateEngineSettings()
        {
            // The format setter runs twice here; "default" and the final "html" take the same
            // branch, which gives HTML escaping, Base64 bytes, no date format function and time
            // zone adjustment.
            this.TemplateDocumentFormat = "default";
            this.RootVarContextName = "results";
            // Dates are converted to the machine's local zone and formatted with the current
            // culture until these are changed.
            this.TimeZone = System.TimeZoneInfo.Local;
            this.Culture = CultureInfo.CurrentCulture;
            // Each settings object gets its own TemplateLogger, so log text is not shared between
            // engines.
            this.Logger = new TemplateLogger();
            
            this.TemplateDocumentFormat = "html";

        }

        public string TemplateDocumentFormat
        {
            get
            {
                return _templateDocFormat;
            }
            // Every assignment resets EmptyValueText and both case-sensitivity flags, so set the
            // format before customizing them. Only the five listed names are accepted, compared
            // case-sensitively. Any other name throws NotSupportedException after those three
            // values were already reset, and the stored format and functions stay as they were.
            set
            {
                this.EmptyValueText = string.Empty;
                this.IsStringComparisonCaseSensitive = false;
                this.AreTemplateVarNamesCaseSensitive = false;
                switch (value)
                {
                    // Plain text has no escaping, and with no byte encoder EncodeByteArray writes
                    // bytes as hex.
                    case "plaintext":
                        this.EscapeStringFunction = null;
                        this.ByteValueEncoding = null;
                        this.FormatDateStringFunction = null;
                        this.TimeZoneAdjustDateTime = true;
                        break;
                    // SQL output doubles single quotes, writes bytes as hex, and formats dates
                    // sortably without time zone conversion.
                    case "sql":
                        this.EscapeStringFunction = EscapeSqlString;
                        this.ByteValueEncoding = null;
                        this.FormatDateStringFunction = FormatDate_Sort;
                        this.TimeZoneAdjustDateTime = false;
                        break;
                    case "html":
                    case "xml":
                    case "default":
                        // HTML and XML encode strings with HttpUtility.HtmlEncode and write bytes
                        // as Base64.
                        this.EscapeStringFunction = System.Web.HttpUtility.HtmlEncode;
                        this.ByteValueEncoding = Convert.ToBase64String;
                        this.FormatDateStringFunction = null;
                        this.TimeZoneAdjustDateTime = true;
                        break;
                    default:
                        throw new NotSupportedException("Invalid Template Document Format: " + value);
                }
                _templateDocFormat = value;
            }
        }
        public string RootVarContextName
        {
            get
            {
                return _rootVarContextName;
            }
            set
            {
                // The root name has to pass TemplateParser.IsNameValid, so an invalid name throws
                // and keeps the previous value.
                if (!TemplateParser.IsNameValid(value))
                {
                    throw new ArgumentException("value", "Invalid variable or helper name: " + value);
                }
                _rootVarContextName = value;
            }
        }


        /// <summary>
        /// Null means no escaping is applied; see EscapeString.
        /// </summary>
        public Func<string, string> EscapeStringFunction { get; set; }
        /// <summary>
        /// Null means DateTimeToString falls back to the culture's full date/time pattern.
        /// </summary>
        public Func<DateTime, string> FormatDateStringFunction { get; set; }
        public bool TimeZoneAdjustDateTime { get; set; }
        public bool ThrowErrorOnNonExistantValue { get; set; }
        public string EmptyValueText { get; set; }
        public bool IsStringComparisonCaseSensitive { get; set; }
        public bool AreTemplateVarNamesCaseSensitive { get; set; }
        public Func<byte[], string> ByteValueEncoding { get; set; }
        public ITemplateLogger Logger { get; set; }
        public TimeZoneInfo TimeZone { get; set; }
        public CultureInfo Culture { get; set; }
        public VariableResolverDelegate VariableResolver { get; set; }



        /// <summary>
        /// Converts to TimeZone from the zone given by the date's Kind; used by DateTimeToString
        /// and by the Now, Today and Tomorrow helpers.
        /// </summary>
        public DateTime ConvertDateTime(DateTime dt)
        {
            return TimeZoneInfo.ConvertTime(dt, this.TimeZone);
        }
        public string DateTimeToString(DateTime dt)
        {
            DateTime adjustedDateTime = dt;
            // When enabled, a Local or Utc date is converted to TimeZone first, then formatted by
            // the format function or the culture's full date/time pattern. An Unspecified date is
            // taken as already in TimeZone, as Now, Today and Tomorrow return it.
            if (this.TimeZoneAdjustDateTime && dt.Kind != DateTimeKind.Unspecified)
            {
                adjustedDateTime = ConvertDateTime(dt);
            }
            if (this.FormatDateStringFunction == null)
            {
                return adjustedDateTime.ToString(this.Culture.DateTimeFormat.FullDateTimePattern);
            }
            return this.FormatDateStringFunction(adjustedDateTime);
        }

        /// <summary>
        /// Dispatches on the runtime type: null gives an empty string, DateTime goes through
        /// DateTimeToString, byte arrays go through EncodeByteArray, and everything else goes to
        /// TemplateUtils.ConvertToString.
        /// </summary>
        public string ConvertToString(object value)
        {
            if (value == null)
            {
                return string.Empty;
            }
            if (value is DateTime)
            {
                return DateTimeToString((DateTime)value);
            }
            else if (value is byte[])
            {
                return EncodeByteArray((byte[])value);
            }
            return TemplateUtils.ConvertToString(value);
        }

        /// <summary>
        /// Returns the input unchanged when no escape function is set, as in plaintext mode.
        /// </summary>
        public string EscapeString(string value)
        {
            if (this.EscapeStringFunction != null)
            {
                value = this.EscapeStringFunction(value);
            }
            return value;
        }
        /// <summary>
        /// A configured encoder receives the array as it is, null included. Otherwise bytes become
        /// uppercase hex with a 0x prefix, e.g. {0x0A, 0xFF} gives "0x0AFF", and a null or empty
        /// array gives an empty string.
        /// </summary>
        public string EncodeByteArray(byte[] value)
        {
            if (this.ByteValueEncoding != null)
            {
                return this.ByteValueEncoding(value);
            }
            
            //  Convert to Hex if no other encoding method provided.
            if ( value == null || value.Length == 0 )
            {
                return string.Empty;
            }
            StringBuilder sb = new StringBuilder();
            sb.Append( "0x" );
            foreach ( byte b in value )
            {
                sb.Append( b.ToString( "X2" ) );
            }
            return sb.ToString();            
        }



        //Format Delegates
        public delegate bool VariableResolverDelegate(VariableResolverArgs args);
        /// <summary>
        /// Doubles each single quote, e.g. it's becomes it''s; null and empty input both give an
        /// empty string.
        /// </summary>
        public static string EscapeSqlString(string input)
        {
            if (string.IsNullOrEmpty(input))
            {
                return string.Empty;
            }
            return input.Replace("'", "''");
        }
        /// <summary>
        /// Year-month-day with a 24-hour time in fixed-width fields, so the strings sort as text in
        /// time order.
        /// </summary>
        public static string FormatDate_Sort(DateTime dt)
        {
            return dt.ToString("yyyy-MM-dd HH:mm:ss");
        }
    }

    /// <summary>
    /// Carries one variable lookup to VariableResolverDelegate. The name and context are required
    /// and fixed, and Value is left for the resolver to fill.
    /// </summary>
    public class VariableResolverArgs
    {
        public VariableResolverArgs(string varName, ITemplateExecutionContext context)
        {
            if (string.IsNullOrEmpty(varName))
            {
                throw new ArgumentNullException("varName");
            }
            if (context == null)
            {
                throw new ArgumentNullException("context");
            }
            this.VarName = varName;
            this.ExecutionContext = context;
        }
        public string VarName { get; private set; }
        public object Value { get; set; }
        public ITemplateExecutionContext ExecutionContext { get; private set; }
    }




    /// <summary>
    /// Class to hold all of the built in/default helpers that we use for generating templates.
    /// 
    /// </summary>
    public class TemplateHelpers
    {
        /// <summary>
        /// Converts the specified value to upper case.
        /// </summary>
        /// <param name="value">The value to convert to upper case.</param>
        /// <returns>Returns the specified value in upper case.</returns>
        [Helper("Upper", "Upper-cases a string", GroupNames.StringHelpers)]
        [return: HelperReturn("Returns upper-case version of string.")]
        public static string Upper([HelperParameter("value", "The value that you want to upper-case.")] string value)
        {
            // Null and empty input both return null rather than an empty string; ToUpper uses the
            // current culture.
            if (string.IsNullOrEmpty(value))
            {
                return null;
            }
            return value.ToUpper();
        }

        [Helper("Lower", "Lower-cases a string", GroupNames.StringHelpers)]
        [return: HelperReturn("Returns lower-case version of string.")]
        public static string Lower([HelperParameter("value", "The value that you want to upper-case.")] string value)
        {
            // Same rules as Upper: null or empty input returns null, and casing follows the
            // current culture.
            if (string.IsNullOrEmpty(value))
            {
                return null;
            }
            return value.ToLower();
        }

        [Helper("ToBase64String", "Converts a byte array to a base64 encoded string", GroupNames.StringHelpers)]
        [return: HelperReturn("Returns base64 encoded string.")]
        public static string ToBase64String([HelperParameter("value", "The value that you want to base64 encode.")] byte[] value)
        {
            // Null and empty arrays both give an empty string, whereas Convert.ToBase64String
            // would throw on null.
            if (value == null || value.Length == 0)
            {
                return string.Empty;
            }
            return Convert.ToBase64String(value);
        }

        [Helper("NewGuid", "Creates a new GUID", GroupNames.StringHelpers)]
        [return: HelperReturn("Returns a system generated GUID.")]
        public static string NewGuid()
        {
            // Each call returns a new value in the standard hyphenated 36-character form.
            return Guid.NewGuid().ToString();
        }        
        [Helper("FormatString", "Converts a byte array to a base64 encoded string", GroupNames.StringHelpers)]
        [return: HelperReturn("Returns base64 encoded string.")]
        public static string FormatString([HelperParameter("format", "The string format pattern.")] string format, [HelperParameter("args", "The arguments that are passed into the format pattern.  This must be an array.")] object[] args)
        {
            // The template must supply args as an array, which string.Format uses as its argument
            // list, so {0} refers to its first element.
            return string.Format(format, args);
        }




        /// <summary>
        /// Labels used as the group argument of the Helper attributes in this class.
        /// </summary>
        public static class GroupNames
        {
            public const string StringHelpers = "String Helpers";
            public const string DateHelpers = "Date Helpers";
            public const string HtmlHelpers = "HTML Helpers";
            public const string ImageHelpers = "Image Helpers";
            public const string ValueHelpers = "Value Helpers";
            public const string MathHelpers = "Math Helpers";
        }
        [Helper("Now", "Gets the local date and time.", GroupNames.DateHelpers)]
        [return: HelperReturn("Returns the local date and time.")]
        public static DateTime Now(TemplateEngine engine)
        {
            // DateTime.Now has Local kind, so it is converted into Settings.TimeZone.
            // TryExecuteHelper fills the engine parameter; the template does not pass it.
            return engine.Settings.ConvertDateTime(DateTime.Now);
        }

        [Helper("UtcNow", "Gets UTC date and time", GroupNames.DateHelpers)]
        [return: HelperReturn("Returns the utc date and time.")]
        public static DateTime UtcNow()
        {
            // Returned without conversion to Settings.TimeZone, unlike Now.
            return DateTime.UtcNow;
        }

        [Helper("Today", "Gets the local date.", GroupNames.DateHelpers)]
        [return: HelperReturn("Returns the local date.")]
        public static DateTime Today(TemplateEngine engine)
        {
            // DateTime.Today is local midnight converted into Settings.TimeZone, so in another
            // zone the result need not fall at midnight.
            return engine.Settings.ConvertDateTime(DateTime.Today);
        }

        [Helper("Tomorrow", "Gets the local date.", GroupNames.DateHelpers)]
        [return: HelperReturn("Returns the local date.")]
        public static DateTime Tomorrow(TemplateEngine engine)
        {
            // One day after local midnight, converted the same way as Today.
            return engine.Settings.ConvertDateTime(DateTime.Today.AddDays(1.0));
        }
        [Helper("ToDate", "Converts is to a Date/Time type.", GroupNames.DateHelpers)]
        [return: HelperReturn("Returns the converted date/time.")]
        public static DateTime ToDate([HelperParameter("date", "The string date representation that you want to convert to a date/time object")] object date)
        {
            // Convert.ToDateTime parses strings with the current culture, throws on text it cannot
            // read, and gives DateTime.MinValue for null.
            return Convert.ToDateTime(date);
        }
        [Helper("DateAdd", "Adds the value to the specified date/time", GroupNames.DateHelpers)]
        [return: HelperReturn("The results of adding the specified value to the date.")]
        public static DateTime DateAdd([HelperParameter("datePart", "The date part. Possible values are: DAY, MONTH, YEAR, HOUR, MINUTE and SECOND")] string datePart,
            [HelperParameter("dt", "The arguments that are passed into the format pattern.  This must be an array.")] DateTime dt,
            [HelperParameter("value", "The arguments that are passed into the format pattern.  This must be an array.")] int value)
        {
            if (string.IsNullOrEmpty(datePart))
            {
                throw new ArgumentNullException("datePart", "The value cannot be null in the DateAdd method.");
            }
            // The part name matches without regard to case, e.g. ("month", dt, -1) moves dt back
            // one month; any name other than the six checked below throws ArgumentException.
            StringComparison sc = StringComparison.OrdinalIgnoreCase;
            if (string.Equals(datePart, "DAY", sc))
            {
                return dt.AddDays((double)value);
            }
            if (string.Equals(datePart, "MONTH", sc))
            {
                return dt.AddMonths(value);
            }
            if (string.Equals(datePart, "YEAR", sc))
            {
                return dt.AddYears(value);
            }
            if (string.Equals(datePart, "HOUR", sc))
            {
                return dt.AddHours((double)value);
            }
            if (string.Equals(datePart, "MINUTE", sc))
            {
                return dt.AddMinutes((double)value);
            }
            if (string.Equals(datePart, "SECOND", sc))
            {
                return dt.AddSeconds((double)value);
            }
            throw new System.ArgumentException("Invalid Datepart: '" + datePart + "'", "datePart");
        }

        [Helper("htmltable", "Converts a DataTabe or a DataSet to an HTML Table string", GroupNames.HtmlHelpers, DefaultNoEscape = true, SupportedContext = HelperContext.Html)]
        [return: HelperReturn("Returns the utc date and time.")]
        public static string htmltable([HelperParameter("data", "The DataTable or DataSet that you want to convert.")] object data, TemplateEngine templateEngine, [HelperParameter("hashArgs", "(optional) Attributes that the HTML Table element will include.", Optional = true)] HelperConstruct.HashArgValues hashArgs)
        {
            // The one-argument form passes false, so cells that contain line breaks are not
            // wrapped in pre.
            return htmltable(data, false, templateEngine, hashArgs);
        }
        [Helper("htmltable", "Converts a DataTabe or a DataSet to an HTML Table string", GroupNames.HtmlHelpers, DefaultNoEscape = true, SupportedContext = HelperContext.Html)]
        [return: HelperReturn("Returns the utc date and time.")]
        public static string htmltable([HelperParameter("data", "The DataTable or DataSet that you want to convert.")] object data, [HelperParameter("usePreformatWhenNewlines", "If the cell has a newline, it uses the HTML pre tag to indicate that it is preformatted.")] bool usePreformatWhenNewlines, TemplateEngine templateEngine, [HelperParameter("hashArgs", "(optional) Attributes that the HTML Table element will include.", Optional = true)] HelperConstruct.HashArgValues hashArgs)
        {
            string htmlAttrs = string.Empty;
            // Hash arguments become attributes of the table element, e.g. border=1 and class=grid
            // give border="1" class="grid".
            if (hashArgs != null)
            {
                foreach (var hashArg in hashArgs)
                {
                    // Attribute values are HTML-encoded, and each pair ends in a space.
                    string attrItem = hashArg.Key + "=\"" + System.Web.HttpUtility.HtmlEncode(templateEngine.Settings.ConvertToString(hashArg.Value)) + "\" ";
                    htmlAttrs = htmlAttrs + attrItem;
                }
                // TrimEnd with an empty array removes trailing white space, which drops the last
                // separator space.
                htmlAttrs = htmlAttrs.TrimEnd(new char[0]);
            }

            return ConvertToHtmlTable(data, usePreformatWhenNewlines, htmlAttrs, templateEngine);
        }

        public static string ConvertToHtmlTable(object data, bool usePreformatWithNewlineFields, string htmlAttrs, TemplateEngine templateEngine)
        {
            var sb = new StringBuilder();
            if (data is DataTable)
            {
                // A DataTable is rendered directly by ConvertDataTableToHtmlTable with the
                // engine's settings.
                return ConvertDataTableToHtmlTable(templateEngine.Settings, usePreformatWithNewlineFields, htmlAttrs, (DataTable)data);
            }
            if (data is DataSet)
            {
                foreach (DataTable dataTable in ((DataSet)data).Tables)
                {
                    string table = ConvertDataTableToHtmlTable(templateEngine.Settings, usePreformatWithNewlineFields, htmlAttrs, dataTable);
                    string html = string.Concat( "", table);
                }
            }
            throw new System.NotImplementedException("DataSets have not been implemented yet.");
        }

        /// <summary>
        /// Writes a thead with one th per column name and a tbody with one tr per row, with each
        /// cell on its own tab-indented line. Column names and cell text are always HTML-encoded
        /// here, whatever EscapeStringFunction is set to. The settings still decide how each value
        /// becomes text, so dates and bytes follow the chosen format.
        /// </summary>
        public static string ConvertDataTableToHtmlTable(TemplateEngineSettings settings, bool usePreformatWithNewlineFields, string htmlAttrs, DataTable table)
        {
            var sb = new StringBuilder();
            // Attributes, when present, follow the tag name after a single space.
            sb.AppendFormat("<table{0}>", (string.IsNullOrEmpty(htmlAttrs) ? string.Empty : " " + htmlAttrs));
            sb.AppendLine();
            sb.AppendLine("<thead>");
            sb.AppendLine("<tr>");

            foreach (DataColumn dc in table.Columns)
            {
                sb.Append("\t");
                sb.Append("<th>");
                sb.Append(System.Web.HttpUtility.HtmlEncode(dc.ColumnName));
                sb.AppendLine("</th>");
            }
            sb.AppendLine("</tr>");

            sb.AppendLine("</thead>");
            sb.AppendLine("<tbody>");

            foreach (DataRow dr in table.Rows)
            {
                sb.AppendLine("<tr>");
                foreach (DataColumn dc in table.Columns)
                {
                    sb.Append("\t");
                    sb.Append("<td>");
                    string cell = System.Web.HttpUtility.HtmlEncode(settings.ConvertToString(dr[dc.ColumnName]));
                    // HtmlEncode leaves line breaks as they are, so Environment.NewLine can still
                    // be found after encoding; only cells that contain it are wrapped in pre.
                    if (usePreformatWithNewlineFields && (cell != null) && cell.Contains(Environment.NewLine))
                    {
                        sb.Append("<pre>");
                        sb.Append(cell);
                        sb.Append("</pre>");
                    }
                    else
                    {
                        sb.Append(cell);
                    }
                    sb.AppendLine("</td>");
                }
                sb.AppendLine("</tr>");
            }
            sb.AppendLine("</tbody>");
            sb.AppendLine("</table>");
            return sb.ToString();
        }


        /// <summary>
        /// Returns null when no order can be found: both values empty, a failed string conversion,
        /// or two different non-string types such as int 5 and double 5.0. An empty value sorts
        /// before any other value, giving -1 or 1.
        /// </summary>
        public static int? CompareTo(object v1, object v2)
        {
            if (TemplateUtils.IsEmpty(v1))
            {
                v1 = null;
            }
            if (TemplateUtils.IsEmpty(v2))
            {
                v2 = null;
            }
            if ( v1 == null && v2 == null )
            {
                return null;
            }
            if ( v1 == null )
            {
                return -1;
            }
            if (v2 == null)
            {
                return 1;
            }


            // Two strings compare as numbers when both parse as numbers, e.g. "10" against "9"
            // gives 1 where text order would give -1. Failing that they compare as dates, and
            // otherwise as text ignoring case in the current culture.
            if ( (v1 is string) && ( v2 is string ) )
            {
                if (TemplateUtils.IsNumeric((string)v1) && TemplateUtils.IsNumeric((string)v2))
                {
                    return double.Parse((string)v1).CompareTo( double.Parse( (string)v2 ) );
                }
                if (TemplateUtils.IsDateTime((string)v1) && TemplateUtils.IsDateTime((string)v2))
                {
                    return DateTime.Parse((string)v1).CompareTo( DateTime.Parse( (string)v2 ) );
                }

                return string.Compare((string)v1, (string)v2, true);
            }
            else
            {
                if ( v1.GetType() != v2.GetType() )
                {
                    // When exactly one side is a string, it is converted to the other side's type,
                    // e.g. "42" against int 7 becomes 42 against 7 and returns 1; a conversion
                    // that throws makes the result null.
                    if ( ( v1 is string ) || ( v2 is string ) )
                    {
                        //Perform type conversion....
                        Type newType;
                        object valueToConvert = null;
                        if ( v1 is string )
                        {
                            newType = v2.GetType();
                            valueToConvert = v1;
                        }
                        else
                        {
                            newType = v1.GetType();
                            valueToConvert = v2;
                        }
                        try
                        {
                            var result = Convert.ChangeType( valueToConvert, newType);
                            if (v1 is string)
                            {
                                v1 = result;
                            }
                            else
                            {
                                v2 = result;
                            }
                        }
                        catch (Exception)
                        {
                            return null;
                        }

                    }
                }
                // Only values of the same type that implement IComparable reach CompareTo;
                // anything else falls through to null.
                if ( v1.GetType() == v2.GetType() )
                {
                    if ( v1 is IComparable )
                    {
                        return ( (IComparable)v1 ).CompareTo( v2 );
                    }
                }
            }
            return null;
        }

        [Helper("Min", "Gets the minimum value of the two values", GroupNames.ValueHelpers)]
        [return: HelperReturn("Returns the minimum value of the two supplied values.  If one of the value is null, then the other value is returned.")]
        public static object Min([HelperParameter("v1","The first value to compare.")] object v1,[HelperParameter("v2", "The second value to compare.")] object v2)
        {
            // An empty side yields the other value, e.g. Min(null, 3) gets -1 from CompareTo and
            // returns 3. Ties return v1, and values that cannot be compared return null.
            int? result = TemplateHelpers.CompareTo(v1, v2);
            if ( result.HasValue )
            {
                if (TemplateUtils.IsEmpty(v1))
                {
                    return v2;
                }
                if (TemplateUtils.IsEmpty(v2))
                {
                    return v1;
                }
                return ( result <= 0 ) ? v1 : v2;
            }
            return null;            
        }

        [Helper("Max", "Gets the maximum value of the two values", GroupNames.ValueHelpers)]
        [return: HelperReturn("Returns the maximum  value of the two supplied values.  If one of the value is null, then the other value is returned.")]
        public static object Max([HelperParameter("v1", "The first value to compare.")] object v1, [HelperParameter("v2", "The second value to compare.")] object v2)
        {
            // Ties and an empty v1 return v2. An empty v2 makes CompareTo return 1, so v1 is
            // returned, e.g. Max(4, null) is 4.
            int? result = TemplateHelpers.CompareTo(v1, v2);
            if (result.HasValue )
            {
                return (result <= 0) ? v2 : v1;
            }
            return null;
        }

        [Helper("Add", "Adds two values together.", GroupNames.MathHelpers)]
        [return: HelperReturn("Returns the sum of the two values.")]
        public static object Add([HelperParameter("x", "The first value to add.")] object x, [HelperParameter("y", "The second value to add.")] object y)
        {
            if ((x is int) && (y is int))
            {
                return ((int)x + (int)y);
            }
            return (Convert.ToDouble(x) + Convert.ToDouble(y));
        }
        [Helper("Multiply", "Mutliplies two values together.", GroupNames.MathHelpers)]
        [return: HelperReturn("Returns the sum of the two values.")]
        public static object Multiply([HelperParameter("x", "The first value to multiply.")] object x, [HelperParameter("y", "The second value to multiply.")] object y)
        {
            // Same type rule as Add: two ints give an int product, and any other pair gives a
            // double product.
            if ((x is int) && (y is int))
            {
                return ((int)x * (int)y);
            }
            return (Convert.ToDouble(x) * Convert.ToDouble(y));
        }
        [Helper("Divide", "Divides two values together.", GroupNames.MathHelpers)]
        [return: HelperReturn("Returns the sum of the two values.")]
        public static object Divide([HelperParameter("x", "The first value to divide.")] object x, [HelperParameter("y", "The second value to divide.")] object y)
        {
            // Always returns a double, so 7 / 2 gives 3.5, and dividing by zero gives infinity or
            // NaN instead of throwing.
            return (Convert.ToDouble(x) / Convert.ToDouble(y));
        }
    }

}
