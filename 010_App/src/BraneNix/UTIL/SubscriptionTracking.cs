using Newtonsoft.Json;

namespace BraneNix.UTIL {
    /// <summary>
    /// Holds an on/off flag with text, HTML and substitution tag strings, serialized by
    /// Newtonsoft.Json as "enable", "text", "html" and "substitution_tag". All values start at
    /// their defaults, false or null.
    /// </summary>
    public class SubscriptionTracking {

        private bool enable;

        private string text;

        private string html;

        /// <summary>
        /// The substitution tag is stored like the other strings, and no check ties it to the text
        /// or HTML content.
        /// </summary>
        private string substitutionTag;
        public SubscriptionTracking() {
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

        [JsonPropertyAttribute(PropertyName = "text")]
        public string Text {
            get {
                return text;
            }
            set {
                text = value;
            }
        }

        [JsonPropertyAttribute(PropertyName = "html")]
        public string Html {
            get {
                return html;
            }
            set {
                html = value;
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
