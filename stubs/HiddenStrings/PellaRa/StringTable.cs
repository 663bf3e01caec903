// Stand-in for StringProtection.StringTable, the hidden-string table that 008_PellaRa's
// WSTFHKAPan contracts read (its table is not in the sources). PLACEHOLDER: for every id it
// returns the id's number as text (distinct per id); it is plainly not the hidden text and
// decodes nothing.
namespace StringProtection
{
    internal static class StringTable
    {
        public static string Get(int id) => id.ToString();
    }
}
