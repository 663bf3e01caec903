/*
 * Holds a single on/off flag, serialized by Newtonsoft.Json under the key "enable" and false by
 * default.
 */
using Newtonsoft.Json;

namespace BraneNix.UTIL {

    public class BypassListManagement {

        private bool enable;
        public BypassListManagement() {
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
    }
}
