// Stand-in for TotAPI.Sys.jEvConvert, the hidden-string reader that 005_CydeTra's cPay and cClient
// call (its table is not in the sources). PLACEHOLDER: for every id it returns the id's number as
// text (distinct per id); it is plainly not the hidden text and decodes nothing.
namespace TotAPI
{
    internal static class Sys
    {
        public static string jEvConvert(int id) => id.ToString();
    }
}
