// Stand-in for the Windows Script Host COM object "WScript.Shell" (wshom.ocx), which does not exist here.
// CreateObject("WScript.Shell") finds this class by its ProgId. Only the members the suite calls late-bound:
// CreateShortcut(path) and, on the shortcut, WorkingDirectory, TargetPath, WindowStyle and Save, which writes
// a Windows shell link (.lnk, MS-SHLLINK format) to the path.
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;

namespace IWshRuntimeLibrary
{
    [ComVisible(true), ProgId("WScript.Shell")]
    public class WshShell
    {
        public WshShortcut CreateShortcut(string pathLink)
        {
            return new WshShortcut(pathLink);
        }
    }

    public class WshShortcut
    {
        public WshShortcut(string fullName) { FullName = fullName; }

        public string FullName { get; }
        public string TargetPath { get; set; } = "";
        public string WorkingDirectory { get; set; } = "";
        public int WindowStyle { get; set; } = 1;

        /// <summary>Writes the shortcut: header, link info with the target's path, and the working folder.</summary>
        public void Save()
        {
            const int HasLinkInfo = 0x2, HasWorkingDir = 0x10, IsUnicode = 0x80;
            using (var w = new BinaryWriter(File.Create(FullName)))
            {
                // ShellLinkHeader
                w.Write(0x4C);
                w.Write(new Guid("00021401-0000-0000-C000-000000000046").ToByteArray());
                w.Write(HasLinkInfo | (WorkingDirectory.Length > 0 ? HasWorkingDir : 0) | IsUnicode);
                w.Write(0);                       // FileAttributes
                w.Write(new byte[24]);            // creation, access, write times
                w.Write(0);                       // FileSize
                w.Write(0);                       // IconIndex
                w.Write(WindowStyle);             // ShowCommand
                w.Write((short)0);                // HotKey
                w.Write(new byte[10]);            // reserved
                // LinkInfo: a VolumeID with an empty label, then the target as LocalBasePath
                byte[] basePath = Encoding.Default.GetBytes(TargetPath + "\0");
                const int headerSize = 0x1C, volumeIdSize = 0x11;
                int basePathOffset = headerSize + volumeIdSize;
                int suffixOffset = basePathOffset + basePath.Length;
                w.Write(suffixOffset + 1);        // LinkInfoSize
                w.Write(headerSize);
                w.Write(1);                       // VolumeIDAndLocalBasePath
                w.Write(headerSize);              // VolumeIDOffset
                w.Write(basePathOffset);
                w.Write(0);                       // CommonNetworkRelativeLinkOffset
                w.Write(suffixOffset);
                w.Write(volumeIdSize);
                w.Write(3);                       // DRIVE_FIXED
                w.Write(0);                       // serial number
                w.Write(0x10);                    // VolumeLabelOffset
                w.Write((byte)0);                 // empty label
                w.Write(basePath);
                w.Write((byte)0);                 // CommonPathSuffix
                // StringData
                if (WorkingDirectory.Length > 0)
                {
                    w.Write((short)WorkingDirectory.Length);
                    w.Write(Encoding.Unicode.GetBytes(WorkingDirectory));
                }
                w.Write(0);                       // TerminalBlock
            }
        }
    }
}
