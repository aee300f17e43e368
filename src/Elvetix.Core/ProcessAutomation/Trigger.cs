/*
 * Base for triggers: each instance gets a fresh GUID Id, Key defaults to the class name, and
 * OutputVariables is empty unless a subclass overrides it.
 */
using Elvetix.Core.ProcessAutomation.Triggers;
using Newtonsoft.Json;
using System;

namespace Elvetix.Core.ProcessAutomation {
    public abstract class Trigger : IOutputVariables {
        protected const string OUTPUT_VARNAME = "trigger";

        public virtual string Key {
            get {
                return this.GetType().Name;
            }
        }

        public string Id { get; set; } = Guid.NewGuid().ToString();

        [JsonIgnore()]
        public TriggerAttribute Metadata {
            get {
                return TriggerAttribute.GetAttribute(this.GetType());
            }
        }

        /// <summary>
        /// Serialized as ".type" from the class's TriggerAttribute name, so every concrete trigger
        /// needs that attribute.
        /// </summary>
        [JsonProperty(PropertyName = ".type")]
        public string MetadataType {
            get {
                return this.Metadata.Name;
            }
        }

        [JsonIgnore()]
        public virtual ValueDescriptions OutputVariables {
            get {
                return new ValueDescriptions();
            }
        }

    }
}
