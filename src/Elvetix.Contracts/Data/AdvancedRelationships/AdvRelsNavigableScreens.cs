using System.ComponentModel;

namespace Elvetix.Contracts.Data.AdvancedRelationships
{
    /// <summary>
    /// Screens that can be "navigated" toby an AdvRels segment.
    /// Arguments are passed into the screen with values mapped back to the actual screen properties
    /// rather than their original names. Ex TodoList.SelectedRecipientID instead of Recipient1ID
    /// </summary>
    public enum AdvRelsNavigableScreens
    {
        /// <summary>
        /// Opens the Signature screen when on one of the primary screens
        /// </summary>
        [Description("Opens the Signature screen when on one of the primary screens")]
        Signature = 0,
        /// <summary>
        /// No Description attributes on these; the ones that have them are Signature and
        /// EditItemVars only.
        /// </summary>
        ReceiveUpdate = 1,
        Sort = 2,
        ToDoList = 3,
        /// <summary>
        /// Opens the 'Edit ItemVars' screen whe on one of the primary screens
        /// </summary>
        [Description("Opens the 'Edit ItemVars' screen whe on one of the primary screens")]
        EditItemVars = 4,
        /// <summary>
        /// Values are fixed numbers, so reordering members does not change stored values.
        /// </summary>
        Sync = 5,
    }
}
