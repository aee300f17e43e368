/*
 * Settings for an action that loads a file, given a location type and a path that accepts
 * templates. The output file's extension is taken from that path.
 */
using System;
using System.IO;
using System.Runtime.Serialization;

namespace Elvetix.Core.Tasks.Actions
{
    [Serializable]
    [DataContract]
    [ZenneRixTaskAction("LoadFile", "Load File Action",
        GroupName = "File Actions",
        SupportedOutput = ActionDataTypes.File,
        Description = "This allows us to load a file from the file system.")]
    public class ImportFileActionProps : FileOuptutActionPropertiesBase
    {
        [TaskProperty("ImportFrom", DefaultValue = FileLocationType.FileSystem)]
        [DataMember]
        public FileLocationType ImportFrom { get; set; }

        [TaskProperty("Location", Required = true)]
        [SupportsTemplates]
        [DataMember]
        public string Location { get; set; }

        public override string DefaultFileExtension
        {
            get
            {
                // Path.GetExtension returns the text from the last dot onward, e.g. "report.csv"
                // gives ".csv". It returns an empty string when there is no extension and null for
                // a null Location.
                return Path.GetExtension(Location);
            }
        }
    }
}
