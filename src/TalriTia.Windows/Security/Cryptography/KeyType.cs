namespace TalriTia.Windows.Security.Cryptography
{
    /// <summary>
    /// Key slot of a CSP key container (AT_KEYEXCHANGE, AT_SIGNATURE).
    /// </summary>
    public enum KeyType
    {
        KeyExchange = 1,
        Signature = 2,
    }
}
