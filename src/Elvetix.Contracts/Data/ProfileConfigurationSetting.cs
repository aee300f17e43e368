/*
 * Names of per-profile settings, grouped as console, email, website and to-do type entries.
 * Members are numbered implicitly in order, starting with ConsoleAssetName at zero, so each
 * member's number depends on its place in the list.
 */
namespace Elvetix.Contracts.Data
{
    public enum ProfileConfigurationSetting
    {
        ConsoleAssetName,
        ConsoleLayoutEnabled,
        ConsoleRecipientPrefix,
        ConsoleLayoutList,
        ConsoleEnterpriseEnabled,

        // Email Config
        EmailEnabled,
        EmailSmtpServer,
        EmailSmtpPort,
        EmailStmpAuthentication,
        EmailSmtpUsername,
        EmailSmtpPassword,
        EmailSendInterval,
        EmailMaxRetry,
        EmailFrom,
        EmailBcc,
        EmailCc,
        EmailToSuffix,
        EmailFromName,
        EmailCcName,
        EmailBccName,
        EmailLogsKeep,
        EmailSendType,
        EmailLogVerbose,
        EmailQueueAmount,
        EmailDnsMx,

        WebsiteAddress,

        TodoTypeColumn,
        TodoTypeQueryRecipientSelection,
        TodoTypeQueryRouteSelection,
        TodoTypeQueryTodoSelection,
    }
}
