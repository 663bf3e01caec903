// Stand-in for the hidden-string reader QueryStringEncode of 010_App (BraneNix), whose string table
// is not in the sources. PLACEHOLDER ONLY: OK(id, key) returns the id's number as text (distinct per
// id); it decodes nothing and never returns the hidden text.
namespace App.Extensions
{
    internal sealed class QueryStringEncode
    {
        public string OK(long id, long key)
        {
            return id.ToString();
        }
    }
}
