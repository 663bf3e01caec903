/*
 * Uploads one local file to a remote address with WebClient and tells the user the outcome in a
 * message box. Both upFTP overloads call fntSetFTP: one passes a given directory, the other passes
 * the process's current directory. The target address comes from the app setting TalteRex.FTP.Url
 * when it is present, otherwise from a string table entry, and the file name is appended to it.
 */
using System;
using System.Net;
using System.IO;
using System.Windows.Forms;
using App.Resources;

namespace TalteRex.Funciones
{
    public class FTP
    {

        public FTP() { }

        /// <summary>
        /// Este metodo permite hacer upload de un archivo ubicado en un directorio en especifico
        /// </summary>
        public void upFTP(string sArchivoEnvio, string sDirectorio)
        {
            fntSetFTP(sDirectorio, sArchivoEnvio);
        }
        /// <summary>
        /// Este metodo por defecto toma el archivo del directorio actual
        /// </summary>
        public void upFTP(string sArchivoEnvio)
        {
            fntSetFTP(Directory.GetCurrentDirectory(), sArchivoEnvio);
        }

        private void fntSetFTP(string sDirectorio, string sArchivoEnvio)
        {
            string sFTPParent = System.Configuration.ConfigurationManager.AppSettings["TalteRex.FTP.Url"] ?? StringTable.DecodeString(31761);
            string sUser = StringTable.DecodeString(31828);
            string sPassword = StringTable.DecodeString(31889);
            // The parts are joined with a backslash, so directory C:\data and file a.txt give
            // C:\data\a.txt. A directory that already ends in a backslash gives a doubled one.
            string sArchivoActual = sDirectorio + "\\" + sArchivoEnvio;
            try
            {
                NetworkCredential credential = new NetworkCredential(sUser, sPassword);
                WebClient client = new WebClient();
                client.Credentials = credential;
                // The remote name is the base address plus the file name, with no separator added,
                // so the base address must end with one.
                client.UploadFile(sFTPParent + sArchivoEnvio, sArchivoActual);
                System.Windows.Forms.DialogResult result3 = MessageBox.Show("Archivo " + sArchivoEnvio + " se envio correctamente", "FTP");
            }
            catch (Exception ex)
            {
                // Any failure, such as a missing file or a rejected login, stops here and is only
                // shown as a message. The caller gets no result or exception.
                System.Windows.Forms.MessageBox.Show("Archivo " + sArchivoEnvio + " problemas al envio " + ex.Message, "FTP");
            }
           
        }

    }
}
