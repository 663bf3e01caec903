/*
 * Wraps a single string named email, stored and returned unchanged. It is null by default with no
 * validation, and cTransProv.email_cc_list holds a list of these.
 */
namespace JalviMex.Propio
{
    public class cEmailCcList
    {
        
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _email;
        
        public cEmailCcList()
        {
        }
        
        public string email
        {
            get
            {
                return this._email;
            }
            set
            {
                this._email = value;
            }
        }
    }
}
