using System.Reflection;

namespace TalteRex
{
    /// <summary>
    /// Facts about the running program: its name, its folder and its assembly (the build date of
    /// the licence window is read from that assembly's "1.0.*" version).
    /// </summary>
    public static class DatosExe
    {
        /// <summary> The program's assembly; a host without an entry assembly gets TalteRex's own. </summary>
        public static Assembly GetExecutingAssembly() => Assembly.GetEntryAssembly() ?? Assembly.GetExecutingAssembly();
        /// <summary> The program's name, e.g. "MiveZa". </summary>
        public static string GetExeCall => GetExecutingAssembly().GetName().Name;
        /// <summary> The program's folder, ending with its separator. </summary>
        public static string GetExeCallRuta => System.IO.Path.GetDirectoryName(GetExecutingAssembly().Location) + System.IO.Path.DirectorySeparatorChar;
    }
}
