/*
 * Writes text files and appends lines to a UTF-8 log named after the entry assembly, placed in the
 * process's current directory at construction.
 */
using System;
using System.IO;
using System.Text;
namespace CydeTra.TXT
{
    public class Txt
    {
        private string sNombreExe = DatosExe.GetExeCall;
        /// <summary>
        /// Public so a caller can point the log elsewhere before logging; TXTLogBase joins it to
        /// the name with a backslash.
        /// </summary>
        public string sRutaExec = Directory.GetCurrentDirectory();        
        public Txt() { }
        public void txt(string sArchivo, string sContenido)
        {
            // Splitting on CRLF, CR and LF lets WriteAllLines rewrite the file with uniform line
            // endings, replacing any existing content.
            File.WriteAllLines(sArchivo, sContenido.Split(new string[3] { "\r\n", "\r", "\n" }, StringSplitOptions.None));
        }
        public void TXTLog(string stext)
        {
            // The timestamp runs straight into the text with no separator.
            DateTime startTime = System.DateTime.Now; string sTexto = startTime.ToString("yyyy-MM-dd HH:mm") + stext;

            TXTLogBase(sTexto);
        }
        /// <summary>
        /// The flag is not read; this overload logs the text without a timestamp.
        /// </summary>
        public void TXTLog(string stext, bool Fecha)
        {
            TXTLogBase(stext);
        }
        void TXTLogBase(string stext, int iOpc = 1)
        {
            string cLogError = sRutaExec + @"\" + sNombreExe + ".log";
            try
            {
                File.AppendAllText(cLogError, stext + Environment.NewLine, Encoding.UTF8);
            }
            catch (Exception ex)
            {
                Console.WriteLine("No es posible escribir en LOG: " + ex.Message);
            }
        }
    }
    public static class DatosExe
    {
        public static string GetExeCall => System.Reflection.Assembly.GetEntryAssembly().GetName().Name;
        /// <summary>
        /// Obtenemos la versión del ejecutable llamado
        /// </summary>
        public static System.Version GetExeCallVersion() => System.Reflection.Assembly.GetEntryAssembly().GetName().Version;
        /// <summary>
        /// Obtenemos la ruta del ejecutable llamado
        /// </summary>
        public static string GetExeCallRuta => System.Reflection.Assembly.GetEntryAssembly().Location.Replace(System.Reflection.Assembly.GetEntryAssembly().GetName().Name + ".exe", "");
    }
}
