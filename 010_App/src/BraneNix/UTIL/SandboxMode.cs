/*
 * Holds one on/off flag, serialized by Newtonsoft.Json under "enable" and false by default.
 */
using Newtonsoft.Json;

namespace BraneNix.UTIL {
    public class SandboxMode {

        private bool enable;
        public SandboxMode() {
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
