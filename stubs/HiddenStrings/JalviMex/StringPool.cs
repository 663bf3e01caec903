// Stand-in for FiscalInvoicing.StringPool, the hidden-string reader of 006_JalviMex whose table is
// not in the sources. It decodes nothing: for every id it returns the id's number as text, a
// placeholder distinct per id and plainly not the hidden text.
namespace FiscalInvoicing
{
    internal static class StringPool
    {
        public static string ReadString(int id) => id.ToString(System.Globalization.CultureInfo.InvariantCulture);
    }
}
