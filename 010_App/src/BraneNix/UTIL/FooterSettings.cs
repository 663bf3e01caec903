/*
 * Holds an on/off flag with plain-text and HTML strings, serialized by Newtonsoft.Json as
 * "enable", "text" and "html". A new instance has the flag false and both strings null.
 */
using Newtonsoft.Json;

namespace BraneNix.UTIL {
    public class FooterSettings {

        private bool enable;

        private string text;

        private string html;
        public FooterSettings() {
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
    }
}
