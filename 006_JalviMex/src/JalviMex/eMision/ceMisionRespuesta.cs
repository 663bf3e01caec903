/*
 * Holds an emission service reply: status and message text, the returned document, and its error
 * list.
 */
using System.Xml.Serialization;

namespace JalviMex.eMision {
    public class ceMisionRespuesta {
        
        public string status { get; set; }
        
        public string message { get; set; }
        
        public cDocument document { get; set; }
        
        public System.Collections.Generic.List<cError> errors { get; set; }
    }
}
