// Placeholder stand-in for the hidden-string table FiscalBridge.StringTable of 003_GarreTec, whose table is not in
// the sources. It decodes nothing: for every id it returns the id's number as text (distinct per id and plainly not
// the hidden text). Jobs whose result depends on the hidden text run as far as they go.
namespace FiscalBridge
{
    internal static class StringTable
    {
        public static string ReadPackedString(int id) => id.ToString(System.Globalization.CultureInfo.InvariantCulture);
    }
}
