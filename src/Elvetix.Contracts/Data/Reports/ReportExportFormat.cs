using System;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Reports
{
    /// <summary>
    /// Values travel as integers in contracts, so existing numbers must never be renumbered; new
    /// kinds take the next free value.
    /// </summary>
    public enum ReportType
    {
        [EnumMember]
        Unknown = 0,

        [EnumMember]
        Crystal = 1,

        [EnumMember]
        SSRS = 2,

        [EnumMember]
        InlineSsrs = 3,
        FileRdl = 4,
        SQL = 5,
    } //enum ReportType

    /// <summary>
    /// Zero is Integer, so an unset member of this type reads as Integer rather than as an unknown
    /// kind.
    /// </summary>
    [DataContract]
    public enum ReportParameterValueType
    {
        [EnumMember]
        Integer = 0,

        [EnumMember]
        Currency = 1,

        [EnumMember]
        Boolean = 2,

        [EnumMember]
        Date = 3,

        [EnumMember]
        String = 4,

        [EnumMember]
        DateTime = 5,

        [EnumMember]
        Time = 6,

        [EnumMember]
        Float = 7,
        Int = Integer,
        Double = Float,
        [EnumMember]
        File = 8,
    } //enum ReportParameterValueType

    //these values map to the crystal report format type enumeration values
    [DataContract]
    public enum ReportExportFormatType
    {
        // added to be used as default value which should not be confused with
        // any real type of the export format.
        [EnumMember]
        Default = 0,

        /// <summary>
        /// The gaps (2, 6, 7, 9 to 14) follow the Crystal numbering, so new members must reuse that
        /// value rather than the next integer.
        /// </summary>
        [EnumMember]
        NativeReport = 1,

        [EnumMember]
        MsWord = 3,

        [EnumMember]
        MsExcel = 4,

        [EnumMember]
        Pdf = 5,        

        [EnumMember]
        MsExcelRecord = 8,

        [EnumMember]
        MsExcelWorkbook = 15,

        [EnumMember]
        Csv = 16,

        [EnumMember]
        Text = 17,

        [EnumMember]
        PeopleSoft = 18,

        None = Default,
        Word = MsWord,
        Excel = MsExcel,
        ExcelCsv = MsExcelRecord,
        [EnumMember]
        Xml = 19,
    } //enum ReportExportFormatType
} //namespace
