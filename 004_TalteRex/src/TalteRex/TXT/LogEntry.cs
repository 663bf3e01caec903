using System;

namespace TalteRex.TXT
{
    /// <summary> One entry of the JSON log that Txt.TXTLogJson writes and FrmLog lists. </summary>
    public class LogEntry
    {
        public DateTime Fecha { get; set; }
        public string Mensaje { get; set; }
    }
}
