using System;
using System.IO;
using System.Reflection;

namespace App.Extensions
{
    /// <summary>
    /// Folders and names of the running application: its directory, the licence folder under it,
    /// and the application name that goes into connection strings.
    /// </summary>
    internal static class AppPaths
    {
        /// <summary>The application directory, without a trailing separator.</summary>
        public static string APP_CURRENT_DIRECTORY
        {
            get { return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar); }
        }

        /// <summary>The licence folder under the application directory; created when missing.</summary>
        public static string LicenseDirectory
        {
            get
            {
                string path = APP_CURRENT_DIRECTORY + Constants.LIC_PATH;
                if (!Directory.Exists(path))
                    Directory.CreateDirectory(path);
                return path;
            }
        }

        /// <summary>
        /// Name of the running program (the entry assembly, else this one); with withVersion the
        /// version follows it.
        /// </summary>
        public static string GetApplicationName(bool withVersion)
        {
            AssemblyName name = (Assembly.GetEntryAssembly() ?? Assembly.GetExecutingAssembly()).GetName();
            return withVersion ? name.Name + " " + name.Version : name.Name;
        }

        /// <summary>Expands the environment variables (%NAME%) a text holds.</summary>
        public static string Resolve(string value)
        {
            return value == null ? "" : Environment.ExpandEnvironmentVariables(value);
        }
    }

    internal static class Constants
    {
        /// <summary>Licence folder, appended to the application directory.</summary>
        public static readonly string LIC_PATH = Path.DirectorySeparatorChar + "Lic";

        /// <summary>Separator between a folder and a file name in it.</summary>
        public static readonly string BACK_DIR = Path.DirectorySeparatorChar.ToString();
    }

    internal static class ErrorMsgs
    {
        internal static class ErrorChecking
        {
            public const string EmptyValueOrNull = "El valor está vacío o es nulo";
        }

        internal static class TEncrypt_Compress
        {
            /// <summary>Date format of the JSON written before encrypting/compressing (XML style).</summary>
            public const string DefaultOutXML = "yyyy-MM-ddTHH:mm:ss";
        }
    }
}
