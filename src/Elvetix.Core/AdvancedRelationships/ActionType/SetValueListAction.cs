using System;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    /// <summary>
    /// Either ValueListId picks an existing list or ValueListVariablePattern describes a generated
    /// one, for the named Field.
    /// </summary>
    [AdvRelAction(AdvRelsActionType.SetValuelist, "Set ValueList", "This will set an existing valuelist to a field or a dynamically generated one.")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.ManifestScreens)]
    [SerializableObject]  
    public class SetValueListAction : AdvRelActionJson
    {
        [SerializableProperty]
        public string Field
        {
            get { return GetProperty("Field", null); }
            set { SetProperty("Field", value); }
        }
        /// <summary>
        /// Null when unset or empty; other stored text that is not a number throws in Convert.ToInt32.
        /// </summary>
        [SerializableProperty]
        public int? ValueListId
        {
            get
            {
                var res = GetProperty("ValueListId", null);
                if (string.IsNullOrEmpty(res)) return null;
                return Convert.ToInt32(res);
            }
            // A null value is stored as an empty string, which the getter reads back as null.
            set { SetProperty("ValueListId", value.ToString()); }
        }
        [SerializableProperty]
        public string ValueListVariablePattern
        {
            get { return GetProperty("ValueListVariablePattern", null); }
            set { SetProperty("ValueListVariablePattern", value); }
        }
    }
}
