/*
 * Settings for an action that takes the data table named by InputVar and writes it as a file in
 * ExportFormat. As a file-output action it must report DefaultFileExtension, which is derived from
 * the chosen format.
 */
using System;
using System.Runtime.Serialization;
namespace Elvetix.Core.Tasks.Actions
{
    [Serializable]
    [ZenneRixTaskAction("ConvertDataToFileFormat", "Convert Data to File Format",
        GroupName = "File Actions",
        DefaultOutputVarPrefix = "convertedDataFile",
        SupportedInput = new[] { ActionDataTypes.DataTable },
        SupportedOutput = ActionDataTypes.File,
        Description = "Converts data into a file format.")]
    [DataContract]
    public class ConvertDataToFileFormatActionProps : FileOuptutActionPropertiesBase
    {
        [DataMember]
        [TaskProperty("InputVar", true)]
        public string InputVar { get; set; }

        [DataMember]
        [TaskProperty("ExportFormat", true, DefaultValue = DataFileExportFormat.Excel)]
        public DataFileExportFormat ExportFormat { get; set; }

        // Csv and Csv_NoHeaders both give ".csv", Excel gives ".xls" and Text gives ".txt". Any
        // other value, including a number cast into the enum, returns null.
        public override string DefaultFileExtension
        {
            get
            {
                switch (ExportFormat)
                {
                    case DataFileExportFormat.Csv:
                    case DataFileExportFormat.Csv_NoHeaders:
                        return ".csv";
                    case DataFileExportFormat.Excel:
                        return ".xls";
                    case DataFileExportFormat.Text:
                        return ".txt";
                }
                return null;
            }
        }

        public override string ToString()
        {
            return "Convert data to: " + ExportFormat.ToString();
        }
    }
}
