// Stand-in for App.Resources.StringTable, the hidden-string table that 004_TalteRex (Licencia, FrmLog,
// FrmLic, FTP) reads through DecodeString (its table is not in the sources). PLACEHOLDER: for every
// id it returns the id's number as text (distinct per id); it is plainly not the hidden text and
// decodes nothing.
namespace App.Resources
{
    internal static class StringTable
    {
        public static string DecodeString(int id) => id.ToString();
    }
}
