/*
 * Settings for a SaveFile action that takes a file and writes it to Location. It does not derive
 * from TaskActionPropertiesBase.
 */
using System;

namespace Elvetix.Core.Tasks.Actions
{
    [Serializable]
    [ZenneRixTaskAction("SaveFile", "Save File Action",
        GroupName = "File Actions",
        SupportedInput = new[] { ActionDataTypes.File })]
    public class SaveFileActionProps
    {
        public string Location { get; set; }

        public override string ToString()
        {
            return "Save File to " + Location;
        }
    }
}
