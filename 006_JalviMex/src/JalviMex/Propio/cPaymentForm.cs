/*
 * Describes one payment entry with two int ids and two strings, each a pass-through get/set
 * property over a debugger-hidden field. Nothing parses or checks the values. The ids default to 0
 * and the strings to null.
 */
namespace JalviMex.Propio
{
    public class cPaymentForm
    {
        
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int _payment_form_id;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int _payment_method_id;

        /// <summary>
        /// The due date is text, not DateTime. No parsing happens, so whatever string the caller
        /// sets, including null or "", is what reads back.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _payment_due_date;

        /// <summary>
        /// duration_measure is also text, so a numeric value must be turned into a string by the
        /// caller before assignment.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _duration_measure;
        
        public cPaymentForm()
        {
        }
        
        public int payment_form_id
        {
            get
            {
                return this._payment_form_id;
            }
            set
            {
                this._payment_form_id = value;
            }
        }
        
        /// <summary>
        /// Like payment_form_id, this accepts any int unchecked, and 0 is both the default and a
        /// storable value.
        /// </summary>
        public int payment_method_id
        {
            get
            {
                return this._payment_method_id;
            }
            set
            {
                this._payment_method_id = value;
            }
        }
        
        public string payment_due_date
        {
            get
            {
                return this._payment_due_date;
            }
            set
            {
                this._payment_due_date = value;
            }
        }
        
        public string duration_measure
        {
            get
            {
                return this._duration_measure;
            }
            set
            {
                this._duration_measure = value;
            }
        }
    }
}
