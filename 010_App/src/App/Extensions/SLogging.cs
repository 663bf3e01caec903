/*
 * Reads and writes text files in a folder made of a base directory plus Constants.LIC_PATH, with
 * Constants.BACK_DIR and the file name appended to reach the file. FileHelper has a single static
 * read. FileStore can read a file whole or as lines, write a string, or serialize an object to
 * JSON through WriteFile. Most methods fall back to AppPaths.APP_CURRENT_DIRECTORY when no path is
 * given, and create the LIC_PATH folder if it is missing, even when only reading. I/O failures are
 * rethrown as a plain Exception that carries only the original message text.
 */
using System;
using System.IO;
using System.Linq;
using System.Text;
using BraneNix.UTIL;

namespace App.Extensions
{
    internal static class FileHelper
    {
        /// <summary>
        /// Returns the whole text of path + BACK_DIR + FileName, or an empty string when FileName
        /// is null or empty. With CurrentPath true, any path passed in is ignored and the default
        /// folder is used. With CurrentPath false, a non-empty path is used as the folder as is,
        /// without LIC_PATH added, and only an empty path falls back to the default folder.
        /// </summary>
        public static string ReadTextFile(string FileName, bool CurrentPath = true, string path = "")
        {
            string stringArchivo = "";
            try
            {
                if (!string.IsNullOrEmpty(FileName))
                {
                    if (CurrentPath)
                    {
                        path = AppPaths.APP_CURRENT_DIRECTORY;
                        path = path + Constants.LIC_PATH;

                        // Creates the default folder before reading, so only the file itself can
                        // be missing. The returned DirectoryInfo is not used.
                        if (!Directory.Exists(path))
                        {
                            var pathEvents = Directory.CreateDirectory(path);
                        }
                    }
                    else
                    {
                        if (string.IsNullOrEmpty(path))
                        {
                            path = AppPaths.APP_CURRENT_DIRECTORY;
                            path = path + Constants.LIC_PATH;

                            if (!Directory.Exists(path))
                            {
                                var pathEvents = Directory.CreateDirectory(path);
                            }
                        }                       
                    }

                    // Paths are joined by plain string concatenation, so path and the constants
                    // must carry their own separators.
                    StreamReader stream = new StreamReader(path + Constants.BACK_DIR + FileName);
                    stringArchivo = stream.ReadToEnd();
                    stream.Close();
                    return stringArchivo;
                }
            }
            catch (Exception ex)
            {
                // Any failure, such as a missing file, surfaces as a general Exception with the
                // Spanish prefix followed by the inner message.
                throw new Exception("Error al leer el Archivo " + ex.Message);
            }
            return stringArchivo;
        }
    }

    /// <summary>
    /// Instance-based file access. Its only state is a per-instance lock used by SerializeToFile
    /// and a disposed flag that no other member reads.
    /// </summary>
    internal sealed class FileStore : IFileStore, IDisposable
    {
        private readonly object _lock;
        private bool disposedValue;

        public FileStore()
        {
            _lock = new object();
            disposedValue = false;
        }

        /// <summary>
        /// Reads and returns the full text of newpath + BACK_DIR + FileName + ext. Here newpath is
        /// the given path, or the app directory when the path is blank after trimming, plus
        /// LIC_PATH. For example, FileName "config" with the default ext reads a file named
        /// config.txt.
        /// </summary>
        public string BuildFileName(string FileName, string path = "", string ext = ".txt")
        {
            string stringArchivo = "";
            try
            {
                if (!string.IsNullOrEmpty(FileName))
                {
                    if (string.IsNullOrEmpty(path.Trim()))
                        path = AppPaths.APP_CURRENT_DIRECTORY;

                    var newpath = path + Constants.LIC_PATH;

                    if (!Directory.Exists(newpath))
                    {
                        var pathEvents = Directory.CreateDirectory(newpath);
                    }

                    var strBack = newpath + Constants.BACK_DIR + FileName + ext;

                    using (var archivo = new FileStream(strBack, FileMode.Open, FileAccess.Read))
                    {
                        // Reads as UTF-8, but because detectEncodingFromByteOrderMarks is true, a
                        // byte order mark in the file can select another encoding.
                        StreamReader stream = new StreamReader(archivo, Encoding.UTF8, true);
                        stringArchivo = stream.ReadToEnd();
                        stream.Close();
                        archivo.Close();
                        return stringArchivo;
                    }
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Error al leer el Archivo " + ex.Message);
            }
            return stringArchivo;
        }

        /// <summary>
        /// Treats FileName as a complete path. It adds no default folder, LIC_PATH, BACK_DIR or
        /// extension, and creates no folder. Empty input returns an empty string.
        /// </summary>
        public string LoadText(string FileName)
        {
            string stringArchivo = "";
            try
            {
                if (!string.IsNullOrEmpty(FileName))
                {
                    using (var archivo = new FileStream(FileName, FileMode.Open, FileAccess.Read))
                    {
                        StreamReader stream = new StreamReader(archivo, Encoding.UTF8, true);
                        stringArchivo = stream.ReadToEnd();
                        stream.Close();
                        archivo.Close();
                        return stringArchivo;
                    }
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Error al leer el Archivo " + ex.Message);
            }
            return stringArchivo;
        }

        /// <summary>
        /// Returns every line of the file, located the same way BuildFileName locates it, with line
        /// terminators removed. An empty FileName returns null rather than an empty array.
        /// </summary>
        public string[] ListFileNames(string FileName, string path = "", string ext = ".txt")
        {
            try
            {
                if (!string.IsNullOrEmpty(FileName))
                {
                    if (string.IsNullOrEmpty(path))
                        path = AppPaths.APP_CURRENT_DIRECTORY;

                    string pathfile = path + Constants.LIC_PATH;
                    if (!Directory.Exists(pathfile))
                        Directory.CreateDirectory(pathfile);

                    var strBack = pathfile + Constants.BACK_DIR + FileName + ext;

                    return File.ReadAllLines(strBack).Select(l => l).ToArray();
                }

            }
            catch (Exception ex)
            {
                throw new Exception("Error al leer el Archivo " + ex.Message);
            }
            return null;

        }

        /// <summary>
        /// Does nothing, and raises no error, when FileName or StringToSave is null or empty.
        /// </summary>
        public void WriteFile(string FileName, string StringToSave, bool AppendDateTimeToFile = false, string path = "", string ext = ".txt")
        {
            if (!string.IsNullOrEmpty(FileName))
            {
                if (!string.IsNullOrEmpty(StringToSave))
                {
                    try
                    {
                        if (string.IsNullOrEmpty(path))
                            path = AppPaths.APP_CURRENT_DIRECTORY;
                        string pathfile = path + Constants.LIC_PATH;
                        if (!Directory.Exists(pathfile))
                            Directory.CreateDirectory(pathfile);

                        if (AppendDateTimeToFile)
                        {
                            // The date goes after the name and before ext. For example, "log"
                            // becomes "log", then the current local date in yyyy-MM-dd form, then
                            // ".txt", which gives one file per day.
                            FileName += DateTime.Now.ToString("yyyy-MM-dd");
                        }

                        var strBack = pathfile + Constants.BACK_DIR + FileName + ext;

                        // FileMode.Create truncates an existing file, so each call replaces the
                        // file's content instead of appending to it. WriteLine adds a line
                        // terminator after the text.
                        using (var archivo = new FileStream(strBack, FileMode.Create, FileAccess.ReadWrite))
                        {
                            StreamWriter stream = new StreamWriter(archivo);
                            stream.WriteLine(StringToSave);
                            stream.Close();
                            archivo.Close();
                        }
                    }
                    catch (Exception ex)
                    {
                        throw new Exception("Error al Grabar el archivo " + ex.Message);
                    }
                }
            }

        }

        /// <summary>
        /// Writes objectToSave as JSON through JsonExtensions.ToJson. With no FileName, the runtime
        /// type's short name is used, so an object of type Customer goes to Customer.txt. The lock
        /// only orders SerializeToFile calls on this instance, and direct WriteFile calls are not
        /// covered by it.
        /// </summary>
        public void SerializeToFile(object objectToSave, string FileName = "", bool AppendDateTimeToFile = false, string path = "", string ext = ".txt")
        {
            lock (_lock)
            {
                // With no FileName, a null objectToSave throws NullReferenceException here,
                // outside the exception wrapping that WriteFile does.
                if (string.IsNullOrEmpty(FileName))
                    FileName = objectToSave.GetType().Name;

                // If ToJson returns an empty string, WriteFile skips the write without any error.
                WriteFile(FileName, JsonExtensions.ToJson(objectToSave, ""), AppendDateTimeToFile, path, ext);
            }
        }

        /// <summary>
        /// Marks the instance as disposed. There are no handles to release, because each method
        /// opens and closes its own streams.
        /// </summary>
        public void Dispose()
        {
            Dispose3(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Sets disposedValue the first time it is called; the disposing argument is never
        /// consulted.
        /// </summary>
        protected void Dispose3(bool disposing)
        {
            if (!disposedValue)
            {
                disposedValue = true;
            }

        }

        ~FileStore()
        {
            // Runs when the garbage collector finalizes an instance that was never disposed,
            // passing disposing as false.
            Dispose3(disposing: false);
            GC.SuppressFinalize(this);
        }

    }

}
