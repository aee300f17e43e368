using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using System.Reflection;
using System.Globalization;

namespace Elvetix.Contracts.Data.Reports
{
    /// <summary>
    /// Standard Report Parameters that all reports should accept
    /// </summary>
    [DataContract]
    [KnownType(typeof(AssetReportParameters))]
    [KnownType(typeof(ManifestReportParameters))]
    public class IntraStandardReportParameters
    {

        /// <summary>
        /// Runs only SetValues, not the parameterless constructor, so TimeOffset stays null. A null
        /// argument throws NullReferenceException.
        /// </summary>
        public IntraStandardReportParameters(IntraStandardReportParameters standardParameters)
        {
            this.SetValues(standardParameters);
        }

        /// <summary>
        /// Every default reflects the machine that constructs the object. Received instances keep
        /// the sender's values, because the serializer skips constructors.
        /// </summary>
        public IntraStandardReportParameters()
        {
            // The default client name, may be set later, but is initially set to the client machine name
            this.ClientName = System.Net.Dns.GetHostName();
            // Default values for the client and server UTC offsets, current time zone offset
            this.SetCurrentTimeOffsets();
            this.SetCurrentDateTimeFormats();
        }

        /// <summary>
        /// Chains to the defaults first, so ProfileID is the only value overridden.
        /// </summary>
        public IntraStandardReportParameters(int profileId)
            : this()
        {
            this.ProfileID = profileId;
        }

        /// <summary>
        /// Copies every standard member except TimeOffset. Subclass members such as AssetId or
        /// ManifestID are not copied, even between two instances of the same subclass.
        /// </summary>
        public void SetValues(IntraStandardReportParameters standardParameters)
        {
            this.ClientUtcOffset = standardParameters.ClientUtcOffset;
            this.ServerUtcOffset = standardParameters.ServerUtcOffset;
            this.Username = standardParameters.Username;
            this.ProfileID = standardParameters.ProfileID;
            this.BarcodeGeneratorUrl = standardParameters.BarcodeGeneratorUrl;
            this.ClientName = standardParameters.ClientName;
            this.DateFormat = standardParameters.DateFormat;
            this.TimeFormat = standardParameters.TimeFormat;
            this.ClientTimeZoneId = standardParameters.ClientTimeZoneId;
            this.ServerTimeZoneId = standardParameters.ServerTimeZoneId;
            this.FileUrl = standardParameters.FileUrl;
        }

        
        #region Property Mapping
        /// <summary>
        /// Use reflection to store a mapping from report parameter name to the property it is supposed to target.
        /// This will speed up a lot of reflection calls in setting values on report parameters.
        /// </summary>
        protected static Dictionary<string, PropertyInfo> _propertyMap;

        /// <summary>
        /// Runs once per AppDomain. Only public properties of this base type are mapped, so
        /// attributes on subclass properties never enter the map. Keys ignore case. Two properties
        /// with the same parameter name would make Add throw and leave the type unusable.
        /// </summary>
        static IntraStandardReportParameters()
        {
            _propertyMap = new Dictionary<string, PropertyInfo>(10, StringComparer.OrdinalIgnoreCase);
            PropertyInfo[] properties = typeof(IntraStandardReportParameters).GetProperties();
            StandardReportParameterAttribute[] attrs;
            foreach (PropertyInfo property in properties)
            {
                attrs = (StandardReportParameterAttribute[])property.GetCustomAttributes(typeof(StandardReportParameterAttribute), false);
                if (attrs != null && attrs.Length > 0)
                {
                    _propertyMap.Add(attrs[0].ReportParameterName, property);
                }
            }
        }
        #endregion Property Mapping


        #region Methods
        /// <summary>
        /// Client and server values both come from the zone of the machine running this call.
        /// </summary>
        public void SetCurrentTimeOffsets()
        {
            this.ClientUtcOffset = TimeZone.CurrentTimeZone.GetUtcOffset(DateTime.Now);
            this.ServerUtcOffset = TimeZone.CurrentTimeZone.GetUtcOffset(DateTime.Now);
            this.ClientTimeZoneId = TimeZoneInfo.Local.Id;
            this.ServerTimeZoneId = TimeZoneInfo.Local.Id;
        }

        /// <summary>
        /// Patterns follow the current culture; for example, en-US gives "M/d/yyyy" and "h:mm:ss
        /// tt".
        /// </summary>
        public void SetCurrentDateTimeFormats()
        {
            this.DateFormat = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern;
            this.TimeFormat = CultureInfo.CurrentCulture.DateTimeFormat.LongTimePattern;
        }
        #endregion Methods


        #region Standard Parameters
        /// <summary>
        /// Purpose: Store the Client UTC Offset, to be used in timezone offset calculations
        /// 
        /// Default Value: See Constructor
        /// </summary>
        [DataMember]
        public TimeSpan? ClientUtcOffset
        {
            get; 
            set;
        }

        /// <summary>
        /// Purpose: Store the Server UTC Offset, to be used in timezone offset calculations
        /// 
        /// Default Value: See Constructor
        /// </summary>
        [DataMember]
        public TimeSpan? ServerUtcOffset
        {
            get; 
            set;
        }

        /// <summary>
        /// Purpose: Store the user name passed on to reports
        /// 
        /// Default Value: None
        /// </summary>
        [StandardReportParameter("Username")]
        [DataMember]
        public string Username
        {
            get; 
            set;
        }

        /// <summary>
        /// Purpose: Store the ProfileId for the current user, which is used on some reports to set a special
        /// value that filters results to just that user
        /// 
        /// Default Value: None
        /// </summary>
        [StandardReportParameter("ProfileId")]
        [DataMember]
        public int? ProfileID
        {
            get; 
            set;
        }

        /// <summary>
        /// Purpose: Sets the URL used to generate barcodes on certain reports
        /// 
        /// Default Value: None
        /// </summary>
        [StandardReportParameter("BarcodeGenUrl")]
        [DataMember]
        public string BarcodeGeneratorUrl
        {
            get; set;
        }
        /// <summary>
        /// Purpose: Sets the client name used in some reports to show who is printing the report
        /// 
        /// Default Value: Client machine name
        /// </summary>
        [StandardReportParameter("Clientname")]
        [DataMember]
        public string ClientName
        {
            get; set;
        }

        /// <summary>
        /// Purpose: Url used to serve jasper file content, used to push file data to a browser from a jasper report
        /// 
        /// Default Value: None
        /// </summary>
        [StandardReportParameter("FileUrl")]
        [DataMember]
        public string FileUrl
        {
            get; set;
        }

        /// <summary>
        /// Purpose: Sets the time zone offset calculated from the Client and Server UTC offsets
        /// </summary>
        public TimeSpan? GetTimeZoneOffsetAdjustment()
        {
            // This is the client offset minus this machine's current offset. Example: a client at
            // +02:00 read on a machine at -05:00 gives 07:00. Returns null when ClientUtcOffset is
            // null.
            TimeSpan? value = this.ClientUtcOffset;
            return (value == null ? null : (TimeSpan?)((TimeSpan)value - TimeZone.CurrentTimeZone.GetUtcOffset(DateTime.Now)));
        }

        /// <summary>
        /// Purpose: Sets the time zone offset calculated from the Client and Server UTC offsets
        /// </summary>
        [StandardReportParameter("TimeZone")]
        public int? TimeZoneOffset
        {
            // Read-only and not a DataMember, so every reader recomputes it from its own clock and
            // zone.
            get
            {
                TimeSpan? offsetAdjustment = GetTimeZoneOffsetAdjustment();
                // Whole minutes: 07:00 gives 420 and 05:30 gives 330. The int cast drops
                // fractional minutes.
                return (offsetAdjustment != null ? (int?)((TimeSpan)offsetAdjustment).TotalMinutes : null);            
            }
        }
        
        [StandardReportParameter("DateFormat")]
        [DataMember]
        public string DateFormat
        {
            get; 
            set;
        }

        [StandardReportParameter("TimeFormat")]
        [DataMember]
        public string TimeFormat
        {
            get; 
            set;
        }

        /// <summary>
        /// Purpose: Store the client's time zone Id, to be used in time zone offset calculations
        /// 
        /// Default Value: See Constructor
        /// </summary>
        [StandardReportParameter("ClientTimeZoneId")]
        [DataMember]
        public string ClientTimeZoneId
        {
            get; 
            set;
        }

        /// <summary>
        /// Purpose: Store the server's time zone Id, to be used in time zone offset calculations
        /// 
        /// Default Value: See Constructor
        /// </summary>
        [StandardReportParameter("ServerTimeZoneId")]
        [DataMember]
        public string ServerTimeZoneId
        {
            get;
            set;
        }

        /// <summary>
        /// This is brought over from the Intra.Web project - but it shouldn't be used as it seems insufficient for retrieving the correct per-request timezone offset,
        /// use ClientTimeZoneId and ServerTimeZoneId to correctly calculate offsets
        /// </summary>
        [StandardReportParameter("TimeOffset")]
        [DataMember]
        [Obsolete("This was brought over from the Intra Web project but should not be used, use ClientTimeZoneId and ServerTimeZoneId instead to calculate the correct offsets")]
        public string TimeOffset
        {
            get; 
            set;
        }
        #endregion Standard Parameters


        #region Standard Parameter Property & Value Retrieval
        /// <summary>
        /// Knows only the names mapped by the static constructor, matched ignoring case. A null
        /// name throws ArgumentNullException.
        /// </summary>
        public static bool IsStandardParameter(string reportParameterName)
        {
            return _propertyMap.ContainsKey(reportParameterName);
        }

        /// <summary>
        /// Used to retrieve the reflected property from the various standard report paramter properties.
        /// These properties are assigned somewhat arbitrary names to relate to the report parameter names,
        /// as they are marked with the StandardReportParameterAttribute
        /// </summary>
        /// <param name="reportParameterName"></param>
        /// <returns></returns>
        private PropertyInfo GetStandardParameterProperty(string reportParameterName)
        {
            // Scans the runtime type on every call, so subclass parameters are found here even
            // though the static map lacks them. The name match ignores case, and the first
            // matching property wins.
            PropertyInfo[] properties = this.GetType().GetProperties();
            StandardReportParameterAttribute[] attrs;
            // Go through all properties, get the standard report parameter attribute for each,
            // if the name matches the target we're looking for, return that property, otherwise
            // return null
            foreach (PropertyInfo property in properties)
            {
                attrs = (StandardReportParameterAttribute[])property.GetCustomAttributes(typeof(StandardReportParameterAttribute), false);
                if (attrs != null && attrs.Length > 0 && String.Equals(attrs[0].ReportParameterName, reportParameterName, StringComparison.OrdinalIgnoreCase))
                {
                    return property;
                }
            }

            return null;
        }

        /// <summary>
        /// Attempts to get the value for a standard report parameter that we are managing in this class instance.
        /// Requires the report parameter name in order to locate and retrieve the right property. Property attributes
        /// may be used later to more efficiently reference the property via reflection
        /// </summary>
        /// <param name="reportParameterName"></param>
        /// <param name="value"></param>
        /// <returns></returns>
        public bool TryGetParameterValue(string reportParameterName, out object value)
        {
            // Cleared first so an unknown name yields null.
            value = null;

            PropertyInfo propInfo = GetStandardParameterProperty(reportParameterName);

            // Return false if the parameter wasn't found
            if (propInfo == null)
            {
                return false;
            }

            // Get the property value, if this returns null, also return false
            value = propInfo.GetValue(this, null);
            // Unset strings and empty nullables count as absent and return false.
            if (value == null || Convert.IsDBNull(value))
            {
                return false;
            }

            // If we have a nullable type, get the non-nullable underlying type
            if (IsNullableType(value.GetType()))
            {
                Type underlyingType = Nullable.GetUnderlyingType(value.GetType());
                if (underlyingType.Equals(typeof(Int32)))
                {
                    value = ((Nullable<Int32>)value).Value;
                }
                else if (underlyingType.Equals(typeof(TimeSpan)))
                {
                    value = ((Nullable<TimeSpan>)value).Value;
                }
                else if (underlyingType.Equals(typeof(DateTime)))
                {
                    value = ((Nullable<DateTime>)value).Value;
                }              
            }

            return true;
        }

        /// <summary>
        /// True for Nullable&lt;T&gt; of any T.
        /// </summary>
        private static bool IsNullableType(Type theType)
        {
            return (theType.IsGenericType && (theType.GetGenericTypeDefinition().Equals(typeof(Nullable<>))));
        } 
        #endregion Standard Parameter Property & Value Retrieval
    }

    /// <summary>
    /// Attribute to decorate standard report parameters to indicate the target report parameter
    /// that will accept the value we're passing in
    /// </summary>
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false)]
    public class StandardReportParameterAttribute : Attribute
    {
        /// <summary>
        /// Both lookups match this name ignoring case.
        /// </summary>
        public StandardReportParameterAttribute(string reportParameterName)
        {
            this.ReportParameterName = reportParameterName;
        }

        public string ReportParameterName
        {
            get;
            set;
        }
    }

}
