// Stand-in for the hashed-name hidden-string class that 008_PellaRa's SYRERA/TransProvBuilder.cs reads
// (its table is not in the sources). PLACEHOLDER: for every id it returns the id's number as text
// (distinct per id); it is plainly not the hidden text and decodes nothing.
namespace A
{
    internal static class c3054052135dc0ce643b4daff2e375962
    {
        public static string c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(int id) => id.ToString();
    }
}
