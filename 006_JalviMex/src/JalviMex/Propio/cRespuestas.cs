/*
 * Defines the lower levels of the response tree. These are the header's action and security parts
 * with a timestamp, and the body's result. The result carries a validity flag, status texts, an
 * error message and the returned XML data. One shared attribute holder is reused by several of
 * these types. All types are plain property holders with no logic, except cErrorMessage.Errores,
 * which turns the untyped error payload into a string. Every property starts as null until
 * assigned, except IsValid, which starts as false.
 */
namespace JalviMex.Propio
{
    public class cAction
    {

        /// <summary>
        /// The attribute values are kept apart from the text held in _value. The same cAttributes
        /// type is reused by cSecurity, cTimestamp and cXmlBytes.
        /// </summary>
        private cAttributes attributesField;



        private string valueField;



        public cAttributes _attributes

        {

            get

            {

                return this.attributesField;

            }

            set

            {

                this.attributesField = value;

            }

        }



        public string _value

        {

            get

            {

                return this.valueField;

            }

            set

            {

                this.valueField = value;

            }

        }

    }



    public class cSecurity
    {

        private cAttributes attributesField;



        /// <summary>
        /// The timestamp sits one level inside security, so reading it means checking both Security
        /// and Timestamp for null.
        /// </summary>
        private cTimestamp timestampField;



        public cAttributes _attributes

        {

            get

            {

                return this.attributesField;

            }

            set

            {

                this.attributesField = value;

            }

        }



        public cTimestamp Timestamp

        {

            get

            {

                return this.timestampField;

            }

            set

            {

                this.timestampField = value;

            }

        }

    }



    public class cTimestamp
    {

        private cAttributes attributesField;



        /// <summary>
        /// Created and Expires are held as raw strings, and nothing here parses or compares them as
        /// dates.
        /// </summary>
        private string createdField;



        private string expiresField;



        public cAttributes _attributes

        {

            get

            {

                return this.attributesField;

            }

            set

            {

                this.attributesField = value;

            }

        }



        public string Created

        {

            get

            {

                return this.createdField;

            }

            set

            {

                this.createdField = value;

            }

        }



        public string Expires

        {

            get

            {

                return this.expiresField;

            }

            set

            {

                this.expiresField = value;

            }

        }

    }



    public class cBody
    {

        /// <summary>
        /// The body holds exactly one response, which in turn holds one result. Reaching the status
        /// fields therefore means walking Body.SendBillSyncResponse.SendBillSyncResult.
        /// </summary>
        private cSendBillSyncResponse sendBillSyncResponseField;



        public cSendBillSyncResponse SendBillSyncResponse
        {

            get
            {

                return this.sendBillSyncResponseField;

            }

            set
            {

                this.sendBillSyncResponseField = value;

            }

        }

    }



    public class cSendBillSyncResponse
    {

        private cSendBillSyncResult sendBillSyncResultField;



        public cSendBillSyncResult SendBillSyncResult
        {

            get
            {

                return this.sendBillSyncResultField;

            }

            set
            {

                this.sendBillSyncResultField = value;

            }

        }

    }



    /// <summary>
    /// Carries the outcome of a submission. IsValid is a plain bool, so a result whose flag was
    /// never set reads as false rather than null, unlike the string fields, which read as null.
    /// </summary>
    public class cSendBillSyncResult
    {

        private cErrorMessage errorMessageField;



        private bool isValidField;



        private string statusCodeField;



        private string statusDescriptionField;



        private string statusMessageField;



        /// <summary>
        /// Two forms of the returned XML exist side by side. XmlBase64Bytes holds text, while
        /// XmlBytes holds only attributes and has no content of its own.
        /// </summary>
        private string xmlBase64BytesField;



        private cXmlBytes xmlBytesField;



        private string xmlDocumentKeyField;



        private string xmlFileNameField;



        public cErrorMessage ErrorMessage
        {

            get
            {

                return this.errorMessageField;

            }

            set
            {

                this.errorMessageField = value;

            }

        }



        public bool IsValid
        {

            get
            {

                return this.isValidField;

            }

            set
            {

                this.isValidField = value;

            }

        }



        public string StatusCode
        {

            get
            {

                return this.statusCodeField;

            }

            set
            {

                this.statusCodeField = value;

            }

        }



        public string StatusDescription
        {

            get
            {

                return this.statusDescriptionField;

            }

            set
            {

                this.statusDescriptionField = value;

            }

        }



        public string StatusMessage
        {

            get
            {

                return this.statusMessageField;

            }

            set
            {

                this.statusMessageField = value;

            }

        }



        public string XmlBase64Bytes
        {

            get
            {

                return this.xmlBase64BytesField;

            }

            set
            {

                this.xmlBase64BytesField = value;

            }

        }



        public cXmlBytes XmlBytes
        {

            get
            {

                return this.xmlBytesField;

            }

            set
            {

                this.xmlBytesField = value;

            }

        }



        public string XmlDocumentKey
        {

            get
            {

                return this.xmlDocumentKeyField;

            }

            set
            {

                this.xmlDocumentKeyField = value;

            }

        }



        public string XmlFileName
        {

            get
            {

                return this.xmlFileNameField;

            }

            set
            {

                this.xmlFileNameField = value;

            }

        }

    }



    public class cErrorMessage
    {

        /// <summary>
        /// The payload is typed as object, so it may hold any runtime type. Errores gives a string
        /// view of it through ToString, whatever that type is.
        /// </summary>
        private object stringField;



        /// <summary>
        /// The verbatim identifier lets the property be named after the string keyword.
        /// </summary>
        public object @string
        {

            get
            {

                return this.stringField;

            }

            set
            {

                this.stringField = value;

            }

        }

        /// <summary>
        /// The value is rebuilt on every get. A null payload gives an empty string. Otherwise the
        /// payload's ToString result is passed to stSinCaracteresEsp, and a null return from that
        /// call is also replaced by an empty string, so this getter never returns null.
        /// </summary>
        public string Errores
        {
            get
            {

                return this.@string == null ? string.Empty : CydeTra.Extensiones.Extensiones.stSinCaracteresEsp(this.@string.ToString()) ?? string.Empty;

            }
        }
    }



    public class cXmlBytes
    {

        /// <summary>
        /// Holds no value of its own, only the shared attribute set.
        /// </summary>
        private cAttributes attributesField;



        public cAttributes _attributes

        {

            get

            {

                return this.attributesField;

            }

            set

            {

                this.attributesField = value;

            }

        }

    }



    public class cAttributes
    {

        /// <summary>
        /// All three values are kept as strings, so flag-like entries such as Nil and
        /// MustUnderstand are not converted to bool here. Any of them is null when it was never
        /// assigned.
        /// </summary>
        private string mustUnderstandField;

        private string idField;
        private string nilField;

        public string MustUnderstand
        {
            get
            {
                return this.mustUnderstandField;
            }
            set
            {
                this.mustUnderstandField = value;
            }
        }

        public string Id
        {

            get
            {

                return this.idField;

            }

            set
            {

                this.idField = value;

            }

        }



        public string Nil
        {
            get
            {
                return this.nilField;
            }

            set
            {
                this.nilField = value;
            }
        }
    }
}
