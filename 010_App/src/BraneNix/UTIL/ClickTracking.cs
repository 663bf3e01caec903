/*
 * Holds two independent on/off flags, serialized by Newtonsoft.Json as "enable" and "enable_text".
 * Both are false when a new instance is created.
 */
using Newtonsoft.Json;

namespace BraneNix.UTIL {
    public class ClickTracking {

        private bool enable;

        private bool enableText;
        public ClickTracking() {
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

        [JsonPropertyAttribute(PropertyName = "enable_text")]
        public bool EnableText {
            get {
                return enableText;
            }
            set {
                enableText = value;
            }
        }
    }
}
