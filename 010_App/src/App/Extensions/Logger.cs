/*
 * Provides string extension helpers that hand file naming, listing, writing and object
 * serialization to a new FileStore on each call, and each helper returns what that store gives
 * back. It also has a text logger, and its three entry points all go through Write, which swallows
 * its own failures.
 */
namespace App.Extensions {
    internal static class Logger {
        /// <summary>
        /// Returns the path that FileStore.BuildFileName forms from the name, folder and extension;
        /// no file content is read here.
        /// </summary>
        public static string ReadText(this string fileName, string folder = "", string extension = ".txt") {
            string e = "";
            using (FileStore f = new FileStore()) {
                e = f.BuildFileName(fileName, folder, extension);
                f.Dispose();
            }
            return e;
        }

        /// <summary>
        /// Returns the array from FileStore.ListFileNames for the given name, folder and extension.
        /// </summary>
        public static string[] ReadLines(this string fileName, string folder = "", string extension = ".txt") {
            string[] e = null;
            using (FileStore f = new FileStore()) {
                e = f.ListFileNames(fileName, folder, extension);
                f.Dispose();
            }
            return e;
        }

        public static void WriteText(this string fileName, string text, bool append = false, string folder = "", string extension = ".txt") {
            using (FileStore e = new FileStore()) {
                e.WriteFile(fileName, text, append, folder, extension);
                e.Dispose();
            }
        }

        /// <summary>
        /// An empty fileName is passed unchanged to SerializeToFile, which decides how to handle
        /// it.
        /// </summary>
        public static void WriteObjectToFile(this object value, string fileName = "", bool append = false, string folder = "", string extension = ".txt") {
            using (FileStore e = new FileStore()) {
                e.SerializeToFile(value, fileName, append, folder, extension);
                e.Dispose();
            }
        }

        /// <summary>
        /// The text logger: appends one time-stamped line to the log file fileName in the licence
        /// folder (path as FileStore.WriteFile builds it). A failure to write is ignored, so
        /// logging never stops the caller. Escribir and WriteLog are the same function.
        /// </summary>
        public static void Write(string fileName, string text, bool appendDateTimeToFile = false, string folder = "", string extension = ".txt") {
            try {
                // A null or empty name returns before any directory or file is touched.
                if (string.IsNullOrEmpty(fileName))
                    return;
                // With no folder given, the application's current directory is used, and
                // Constants.LIC_PATH is appended in both cases.
                string path = (string.IsNullOrEmpty(folder) ? AppPaths.APP_CURRENT_DIRECTORY : folder) + Constants.LIC_PATH;
                // The directory is created first because File.AppendAllText does not create
                // missing directories and would throw.
                if (!System.IO.Directory.Exists(path))
                    System.IO.Directory.CreateDirectory(path);
                if (appendDateTimeToFile)
                    fileName += System.DateTime.Now.ToString("yyyy-MM-dd");
                // AppendAllText creates the file if it is missing, and each entry is a
                // seconds-precision timestamp, a space, the text and a newline.
                System.IO.File.AppendAllText(path + Constants.BACK_DIR + fileName + extension, System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + " " + text + System.Environment.NewLine);
            } catch (System.Exception) {
            }
        }

        public static void Escribir(string fileName, string text, bool appendDateTimeToFile = false, string folder = "", string extension = ".txt") => Write(fileName, text, appendDateTimeToFile, folder, extension);

        public static void WriteLog(string fileName, string text, bool appendDateTimeToFile = false, string folder = "", string extension = ".txt") => Write(fileName, text, appendDateTimeToFile, folder, extension);
    }
}
