using System.Diagnostics;

namespace FiscalBridge
{
    /// <summary>
    /// Plain container for a service reply. The status code is kept as text, and nothing is
    /// validated on set.
    /// </summary>
    class ServiceResponse
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string statusCode;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string content;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string statusDescription;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string errorMessage;

        public string StatusCode
        {
            get
            {
                return statusCode;
            }
            set
            {
                statusCode = value;
            }
        }

        public string Content
        {
            get
            {
                return content;
            }
            set
            {
                content = value;
            }
        }

        public string StatusDescription
        {
            get
            {
                return statusDescription;
            }
            set
            {
                statusDescription = value;
            }
        }

        public string ErrorMessage
        {
            get
            {
                return errorMessage;
            }
            set
            {
                errorMessage = value;
            }
        }
    }
}
