namespace App.Extensions {
    /// <summary>
    /// Extension methods on a file name. Each one opens a FileStore for a single call and disposes
    /// it before returning.
    /// </summary>
    internal static class Logger {
        /// <summary>
        /// Returns what FileStore.BuildFileName yields for this name, folder and extension. The
        /// folder defaults to empty and the extension to ".txt".
        /// </summary>
        public static string ReadText(this string fileName, string folder = "", string extension = ".txt") {
            string e = "";
            using (FileStore f = new FileStore()) {
                e = f.BuildFileName(fileName, folder, extension);
                f.Dispose();
            }
            return e;
        }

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
        /// Hands the object itself to FileStore.SerializeToFile. An empty fileName is passed
        /// through unchanged.
        /// </summary>
        public static void WriteObjectToFile(this object value, string fileName = "", bool append = false, string folder = "", string extension = ".txt") {
            using (FileStore e = new FileStore()) {
                e.SerializeToFile(value, fileName, append, folder, extension);
                e.Dispose();
            }
        }
    }
}
