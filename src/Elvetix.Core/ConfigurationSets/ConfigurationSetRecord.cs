namespace Elvetix.Core.ConfigurationSets
{
    /// <summary>
    /// Respresents a configuration set record in the database
    /// </summary>
    public class ConfigurationSetRecord
    {
        /// <summary>
        /// Both ids are nullable so a record not yet stored in the database can be represented.
        /// </summary>
        public int? Id { get; set; }

        public int? ProfileId { get; set; }

        public string Name { get; set; }

        public string Description { get; set; }

        /// <summary>
        /// Holds the JSON produced by ConfigurationSetHelper.Serialize.
        /// </summary>
        public string ConfigData { get; set; }
    }
}
