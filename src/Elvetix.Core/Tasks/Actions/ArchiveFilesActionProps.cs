/*
 * Registers the ArchiveFiles action, which takes files and outputs a file, with no settings beyond
 * those inherited from TaskActionPropertiesBase.
 */
using System;
using System.Runtime.Serialization;
namespace Elvetix.Core.Tasks.Actions
{
    [Serializable]
    [ZenneRixTaskAction("ArchiveFiles", "Archive Files", GroupName = "File Actions",
        SupportedInput = new[] { ActionDataTypes.File },
        SupportedOutput = ActionDataTypes.File,
        Description = "Archives 1 or more file with an option to compress them.")]
    [DataContract]
    public class ArchiveFilesActionProps : TaskActionPropertiesBase
    {
    }
}
