/*
 * Holds an on/off flag, an integer threshold and a URL string, serialized by Newtonsoft.Json as
 * "enable", "threshold" and "post_to_url". A new instance has false, 0 and null.
 */
using Newtonsoft.Json;

namespace BraneNix.UTIL {
    public class SpamCheck {

        private bool enable;

        /// <summary>
        /// The threshold is a plain int with no range check here, so any value given by the caller
        /// or by JSON is kept.
        /// </summary>
        private int threshold;

        private string postToUrl;
        public SpamCheck() {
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

        [JsonPropertyAttribute(PropertyName = "threshold")]
        public int Threshold {
            get {
                return threshold;
            }
            set {
                threshold = value;
            }
        }

        [JsonPropertyAttribute(PropertyName = "post_to_url")]
        public string PostToUrl {
            get {
                return postToUrl;
            }
            set {
                postToUrl = value;
            }
        }
    }
}
