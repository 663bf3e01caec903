/*
 * Carries one party's identification and contact data as independent get/set properties over
 * private fields hidden from the debugger. The properties are a long identification number, a
 * nullable int named dv, five strings and five int ids. No member validates, converts or links one
 * value to another: a getter returns its field and a setter overwrites it. A fresh instance
 * therefore holds 0 in the numeric properties, null in dv and null in every string. Callers must
 * fill whatever they need before passing the object on.
 */
namespace JalviMex.Propio
{
    using System;
    
    
    public class cCustomer
    {
        
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private long _identification_number;

        /// <summary>
        /// Nullable, so "not set" (null, the starting value) stays distinct from an explicit 0.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private System.Nullable<int> _dv;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _name;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _phone;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _address;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _email;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _merchant_registration;

        /// <summary>
        /// The int ids here and below default to 0 and accept any int, negatives included, since no
        /// setter checks a range.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int _type_document_identification_id;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int _type_organization_id;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int _type_liability_id;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int _municipality_id;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int _type_regime_id;
        
        public cCustomer()
        {
        }
        
        /// <summary>
        /// long widens the range past int.MaxValue (2,147,483,647). For example, 9,000,000,000 fits
        /// here but would overflow an int. The value starts at 0.
        /// </summary>
        public long identification_number
        {
            get
            {
                return this._identification_number;
            }
            set
            {
                this._identification_number = value;
            }
        }
        
        /// <summary>
        /// The getter returns the nullable unchanged. Code reading dv.Value without first checking
        /// HasValue throws InvalidOperationException when nothing was assigned.
        /// </summary>
        public System.Nullable<int> dv
        {
            get
            {
                return this._dv;
            }
            set
            {
                this._dv = value;
            }
        }
        
        /// <summary>
        /// The string properties from here to merchant_registration keep the reference they are
        /// given. They do no trimming and no format check on phone or email, and an empty string
        /// and null are both kept as they are.
        /// </summary>
        public string name
        {
            get
            {
                return this._name;
            }
            set
            {
                this._name = value;
            }
        }
        
        public string phone
        {
            get
            {
                return this._phone;
            }
            set
            {
                this._phone = value;
            }
        }
        
        public string address
        {
            get
            {
                return this._address;
            }
            set
            {
                this._address = value;
            }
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
        
        public string merchant_registration
        {
            get
            {
                return this._merchant_registration;
            }
            set
            {
                this._merchant_registration = value;
            }
        }
        
        /// <summary>
        /// Storing these ids as plain ints means any lookup or meaning of the numbers lives outside
        /// this class. Renaming a property changes the public name that callers and any name-based
        /// binding see.
        /// </summary>
        public int type_document_identification_id
        {
            get
            {
                return this._type_document_identification_id;
            }
            set
            {
                this._type_document_identification_id = value;
            }
        }
        
        public int type_organization_id
        {
            get
            {
                return this._type_organization_id;
            }
            set
            {
                this._type_organization_id = value;
            }
        }
        
        public int type_liability_id
        {
            get
            {
                return this._type_liability_id;
            }
            set
            {
                this._type_liability_id = value;
            }
        }
        
        /// <summary>
        /// This is an int, unlike the text fields above, so a value with leading zeros loses them
        /// once held here.
        /// </summary>
        public int municipality_id
        {
            get
            {
                return this._municipality_id;
            }
            set
            {
                this._municipality_id = value;
            }
        }
        
        /// <summary>
        /// As with the other ids, an unassigned type_regime_id reads 0, which callers cannot tell
        /// apart from an explicit 0.
        /// </summary>
        public int type_regime_id
        {
            get
            {
                return this._type_regime_id;
            }
            set
            {
                this._type_regime_id = value;
            }
        }
    }
}
