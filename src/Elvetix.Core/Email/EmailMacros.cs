namespace Elvetix.Core.Email
{
    /// <summary>
    /// Placeholders an item notification may hold, written "%$Name%"; the numbered ones take the
    /// variable number after the name ("%$ItemVar3%"). None is what unknown text gives.
    /// </summary>
    public enum AssetEmailMacro
    {
        None = 0,
        [EmailMacroValue("AssetID", "Asset_ID")] AssetID,
        [EmailMacroValue("Status")] Status,
        [EmailMacroValue("Carrier", "ExtCarrier")] Carrier,
        [EmailMacroValue("DestinationName", "Recipient")] DestinationName,
        [EmailMacroValue("ScanDate", "Date")] ScanDate,
        [EmailMacroValue(true, "ItemVar")] ItemVar,
        [EmailMacroValue(true, "HVar", "HistoryVar")] HVar,
        [EmailMacroValue(true, "RecipVar")] RecipVar
    }

    /// <summary>Placeholders of a mailbox (recipient summary) notification.</summary>
    public enum MailboxEmailMacro
    {
        None = 0,
        [EmailMacroValue("RecipientName", "Name")] RecipientName,
        [EmailMacroValue("ItemCount", "Count")] ItemCount,
        [EmailMacroValue(true, "RecipVar")] RecipVar
    }
}
