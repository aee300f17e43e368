/*
 * Key and value pair that URL builders join as key=value, escaping only the value.
 */
namespace Elvetix.Desktop.WebClient.Legacy
{
    public class QueryParameter
    {
        public QueryParameter(string key, string value)
        {
            Key = key;
            Value = value;
        }

        public string Key { get; set; }
        public string Value { get; set; }
    }
}
