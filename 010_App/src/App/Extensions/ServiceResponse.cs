/*
 * Holds a response's Id and GuId through plain get/set properties, alongside a code, message, HTTP
 * status and error flag that the constructor starts at 1, an empty string, OK and false.
 */
using System;
using System.Net;

namespace App.Extensions {
    internal sealed class ServiceResponse {
        // Methods
        public ServiceResponse() {
            _code = 1;
            _message = "";
            _statusCode = HttpStatusCode.OK;
            _hasError = false;
        }

        // Properties
        public Int32 Id {
            get { return _id; }
            set { _id = value; }
        }
        public string GuId {
            get { return _guId; }
            set { _guId = value; }
        }
        
        // Fields
        private Int32 _code;
        private string _message;
        private HttpStatusCode _statusCode;
        private Boolean _hasError;

        /// <summary>
        /// DebuggerBrowsable Never hides this backing field in debugger windows, so the value
        /// appears once, through its property.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private Int32 _id;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _guId;
    }
}
