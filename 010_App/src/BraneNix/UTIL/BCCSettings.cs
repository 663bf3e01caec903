/*
 * Holds a Newtonsoft.Json-mapped pair: an on/off flag and an email address, serialized under the
 * lowercase keys "enable" and "email". Both default to false and null.
 */
using Newtonsoft.Json;

namespace BraneNix.UTIL {
    public class BCCSettings {

        private bool enable;

        private string email;
        public BCCSettings() {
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

        [JsonPropertyAttribute(PropertyName = "email")]
        public string Email {
            get {
                return email;
            }
            set {
                email = value;
            }
        }
    }
}
