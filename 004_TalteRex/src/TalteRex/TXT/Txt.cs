/*
 * Text-file helpers for reading files, JSON round-tripping and several kinds of log. JSON is read
 * with Newtonsoft.Json, and a missing or unreadable file gives a new default object instead of an
 * exception. Plain logs are appended to a per-program file under sRutaLog, and error reports go to
 * a Log folder under the application base directory, which is pruned first. JSON logs are kept as
 * one list per program per day, and each entry rewrites the whole file.
 */
using App.Resources;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace TalteRex.TXT
{
    public class Txt
    {
        string Prog = DatosExe.GetExeCall;
        /// <summary>
        /// Path of the log folder, based on the current working directory, so it changes if the
        /// process changes directories.
        /// </summary>
        public string sRutaLog = Directory.GetCurrentDirectory() + "/log/";

        /// <summary>
        /// Returns "" both for a missing file and for a read failure; the failure is also recorded
        /// through TXTLogJson.
        /// </summary>
        public string getContenido(string sArchivo)
        {
            try
            {

            if (File.Exists(sArchivo))
            {
                return File.ReadAllText(sArchivo);
            }
            else
            {
                return "";
            }
            }
            catch (Exception ex)
            {
                TXTLogJson("TXTLogJson_1: "+ex.Message);
                return "";
            }
        }

        /// <summary>
        /// Gives a new T when the file does not exist or when reading or deserializing throws; the
        /// error goes only to the console.
        /// </summary>
        public T jsonFiles2Objeto<T>(string sArchivo) where T : new()
        {
            try
            {
             if (File.Exists(sArchivo))
             {

              return JsonConvert.DeserializeObject<T>(File.ReadAllText(sArchivo));
                }
            else
            {
                return new T();
            }
            }
            catch (Exception ex)
            {
                 Console.WriteLine(ex.Message);
                return new T();  
            }
        }
        public bool Objetos2jsonFiles(string sArchivo, Object Objeto)
        {
        bool result = GuardarObjetoJson(sArchivo, Objeto, true);
           return result;
        }
        public bool Objetos2jsonFiles(string sArchivo, Object Objeto, bool bFormatting)
        {
           bool result = GuardarObjetoJson(sArchivo, Objeto, bFormatting);
        return result;
        }

        /// <summary>
        /// Any serialization or write error is logged through TXTLog and reported as false instead
        /// of being thrown.
        /// </summary>
        bool GuardarObjetoJson(string sArchivo, Object Objeto, bool bFormatting)
        {
            try
            {
                Newtonsoft.Json.Formatting nFormatting;
                if (!bFormatting)
                {
                    nFormatting = Newtonsoft.Json.Formatting.None;
                }
                else
                {
                    nFormatting = Newtonsoft.Json.Formatting.Indented;
                }
                string sjson = JsonConvert.SerializeObject(Objeto, nFormatting);
                WriteTextFile(sArchivo, sjson);
                return true;
            }
            catch (Exception ex)
            {
                TXTLog( "Objetos2jsonFiles => "+ex.Message);
                return false;
            }
        }
        public void WriteTextFile(string sArchivo, string sContenido)
        {
            // Splits on CRLF, LF and CR and writes the lines back, so the file ends up with the
            // platform's line endings plus a final newline. Any existing file is overwritten.
            File.WriteAllLines(sArchivo, sContenido.Split(new[] { Environment.NewLine, "\n", "\r" }, StringSplitOptions.None));
        }


        /// <summary>
        /// Prunes old files from the Log folder, then overwrites a single report file. The
        /// yyyy_MM_dd_ prefix is added only when the folder path does not already contain the
        /// program name, compared without regard to case.
        /// </summary>
        public void Error(string sQry, string sMng)
        {

            ErrorLimpiarDirectorio();
            // Store the output in a text file & with the current date.
            string sDir = System.AppDomain.CurrentDomain.BaseDirectory + "/Log/";

            if (!System.IO.Directory.Exists(sDir))
            {
                System.IO.Directory.CreateDirectory(sDir);
            }
            string sTimeStep;
            if (!sDir.ToUpper().Contains(Prog.ToUpper())) { sTimeStep = DateTime.Now.ToString("yyyy_MM_dd_"); } else { sTimeStep = ""; }
            String f = sDir + sTimeStep + Prog + ".txt";
            string txt = "---START---\n" + sQry + "\n-Mensaje-\n" + sMng + "\n---END---";
            WriteTextFile(f, txt);
        }

        public void ErrorLimpiarDirectorio()
        {
            ErrorLimpiarDirectorio(1);
        }
        /// <summary>
        /// Deletes every file in the Log folder last written at least iHoras hours ago. The default
        /// of 1 hour is used by Error; a value of 0 clears the folder.
        /// </summary>
        public void ErrorLimpiarDirectorio(int iHoras)
        {

            string sDir = System.AppDomain.CurrentDomain.BaseDirectory + "/Log/";
            if (!System.IO.Directory.Exists(sDir))
            {
                System.IO.Directory.CreateDirectory(sDir);
            }

            DirectoryInfo di = new DirectoryInfo(sDir);
            foreach (FileInfo file in di.GetFiles()
                .Where(x => (DateTime.Now - x.LastWriteTime).TotalHours >= iHoras).ToArray())
            {
                file.Delete();
            }
        }

        public void TXTLog(string stext)
        /// Genera un Log en txt por Dia
        {
            // The time uses a 12-hour clock with milliseconds and AM/PM, and it is joined to the
            // text with no separator.
            string s1 = DateTime.Now.ToString("hh:mm:ss.fff tt") + stext;
            TXTLog(s1, true);
        }
        /// <summary>
        /// Fecha has no effect; the text goes straight to the append routine.
        /// </summary>
        public void TXTLog(string stext, bool Fecha)
        /// Genera un Archivo TXT de LOG en la ruta configurada.
        {
            TXTLogWrapper(stext);
        }

        /// <summary>
        /// Appends one UTF-8 line to Log_{Prog}.txt in sRutaLog. This method does not create the
        /// folder, and failures go only to the console.
        /// </summary>
        private void TXTLogWrapper(String text, int dias = 1)
        {
            String Ruta = sRutaLog + "/Log_" + Prog + ".txt";
            try
            {

                System.IO.File.AppendAllText(Ruta, text + System.Environment.NewLine, Encoding.UTF8);
            }
            catch (Exception ex)
            {
                Console.WriteLine("ERROR intentado crear o escribir en TXTLog =>" + ex.Message);
            }
        }

        public void TXTLogVer()
        {
           TalteRex.TXT.VerLog.Formulario.FrmLog Log = new TalteRex.TXT.VerLog.Formulario.FrmLog();
            Log.ShowDialog();
        }

        public void TXTLogVer(String sArchivo)
        {
            TalteRex.TXT.VerLog.Formulario.FrmLog Log = new TalteRex.TXT.VerLog.Formulario.FrmLog();
            Log.sArchivoVer = sArchivo;
            DialogResult RefVer = Log.ShowDialog();
        }


        /// <summary>
        /// Keeps one JSON array per program per day. Each call reads the whole list, appends an
        /// entry and rewrites the file without indentation. If the file cannot be parsed, the read
        /// gives an empty list, and the rewrite then replaces the earlier content.
        /// </summary>
        public void TXTLogJson(string stext)
        /// Genera un Archivo TXT de LOG en la ruta configurada.
        {
            string Ruta = sRutaLog + String.Format(@"log_ExeUtilities.{0}.{1:yyyy-MM-dd}.txt", Prog, DateTime.Now);

            if (!Directory.Exists(sRutaLog))
            {
                System.IO.Directory.CreateDirectory(sRutaLog);
            }
            try
            {
                var lData = jsonFiles2Objeto<List<LogEntry>>(Ruta);
                lData.Add(new LogEntry { Fecha = DateTime.Now, Mensaje = stext });

                GuardarObjetoJson(Ruta, lData, false);
            }
            catch(Exception ex)
            {
                 Console.WriteLine(ex.Message);
            }
        }
        /// <summary>
        /// Deletes the plain-text log written by TXTLogWrapper, if it exists.
        /// </summary>
        public void TXTLogJsonBorrar()
        {
            String Ruta = sRutaLog + "/Log_" + Prog + ".txt";
            if (File.Exists(Ruta))
            {
                File.Delete(Ruta);
            }
        }
    }

}
