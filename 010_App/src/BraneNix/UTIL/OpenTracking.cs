/*
 * Holds an on/off flag and a substitution tag string, serialized by Newtonsoft.Json as "enable"
 * and "substitution_tag". They start as false and null.
 */
using Newtonsoft.Json;

namespace BraneNix.UTIL {
    public class OpenTracking {

        private bool enable;

        private string substitutionTag;
        public OpenTracking() {
        }

        [JsonPropertyAttribute(PropertyName = "enable")]
        public bool Enable {
            get {
                return enable;
            }
            set {
                enable = value;
            }
        }

        [JsonPropertyAttribute(PropertyName = "substitution_tag")]
        public string SubstitutionTag {
            get {
                return substitutionTag;
            }
            set {
                substitutionTag = value;
            }
        }
    }
}
