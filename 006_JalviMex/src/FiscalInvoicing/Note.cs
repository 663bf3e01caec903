/*
 * Holds a note text; Create builds one and stores the text as given, null included.
 */
namespace FiscalInvoicing
{
    internal class Note
    {
        public string text { get; set; }

        public static Note Create(string text)
        {
            return new Note
            {
                text = text
            };
        }
    }
}
