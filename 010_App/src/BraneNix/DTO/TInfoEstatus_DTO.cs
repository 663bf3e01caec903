/*
 * Holds the outcome of an operation as three fields: an integer Error, a message and an HTTP
 * status code. A read-only IsSuccessStatus flag is derived from the status code. Constructors and
 * the Update overloads copy all three fields from arguments, from another instance, or from JSON
 * parsed by JsonExtensions.FromJson. The SetResult, SetWarning and SetError families force
 * StatusCode to 200, 404 or 500, and their forms without an error number also set Error to the
 * matching HttpCodeKind value. Every assignment to StatusCode goes through its property, so the
 * flag is recomputed whenever the code changes.
 */
using System;
using System.Runtime.Serialization;
using System.Net;
using System.ComponentModel.DataAnnotations;

using App.Extensions;
using BraneNix.UTIL;

namespace BraneNix.DTO
{
    [DataContract]
    internal class TInfoEstatus_DTO : TEncrypt_Compress
    {                
        private int _error = 0;
        private string _mensaje = "";
        private HttpStatusCode _statusCode = HttpStatusCode.OK;
        /// <summary>
        /// Starts false even though _statusCode starts at OK; the two agree only after the
        /// StatusCode setter has run.
        /// </summary>
        private bool _isSuccessStatus = false;

        //===[PUBLIC-CONSTRUCTOR]=====================================================
        //Constructors
        public TInfoEstatus_DTO()
        {
            this.Error = 0;
            this.Mensaje = "";
            // Assigning through the property, instead of relying on the field initializer, makes
            // IsSuccessStatus true for a new default instance.
            this.StatusCode = HttpStatusCode.OK;
        }
        //Instancia a partir del Json directamente
        public TInfoEstatus_DTO(string jsonInfoEstatus)
        {          
            // Parses a separate instance and copies only the three data fields from it, so
            // IsSuccessStatus is recomputed by this object's StatusCode setter rather than taken
            // from the parsed copy.
            TInfoEstatus_DTO infoEstatus = JsonExtensions.FromJson<TInfoEstatus_DTO>(jsonInfoEstatus);

            // When parsing gives null nothing is assigned, so the instance keeps Error 0, an empty
            // message, StatusCode OK and IsSuccessStatus false.
            if (ArgumentGuard.IsNull(infoEstatus) == false)
            {
                this.Error = infoEstatus.Error;
                this.Mensaje = infoEstatus.Mensaje;
                this.StatusCode = infoEstatus.StatusCode;
            }
        }               
        /// <summary>
        /// The two three-argument constructors differ only in whether the error number or the
        /// message comes first, so callers may pass either order; both default the status to OK.
        /// </summary>
        public TInfoEstatus_DTO(int error_nuevo, string mensaje_nuevo, HttpStatusCode statusCode_nuevo = HttpStatusCode.OK)
        {
            this.Error = error_nuevo;
            this.Mensaje = mensaje_nuevo;
            this.StatusCode = statusCode_nuevo;
        }
        public TInfoEstatus_DTO(string mensaje_nuevo, int error_nuevo, HttpStatusCode statusCode_nuevo = HttpStatusCode.OK)
        {
            this.Error = error_nuevo;
            this.Mensaje = mensaje_nuevo;
            this.StatusCode = statusCode_nuevo;
        }              
        //===[/PUBLIC-CONSTRUCTOR]=====================================================

        [DataMember(IsRequired = true)]
        public virtual int Error
        {
            get
            {
                return _error;
            }
            set
            {
                _error = value;
            }
        }
        [DataMember(IsRequired = true)]
        public virtual string Mensaje
        {
            get
            {
                return _mensaje;
            }
            set
            {
                _mensaje = value;
            }
        }                
        [DataMember(IsRequired = false)]
        public virtual HttpStatusCode StatusCode
        {
            get
            {
                return _statusCode;
            }
            set
            {
                _statusCode = value;
                // Only exactly 200 counts as success: Created (201) or NoContent (204) give false,
                // as does any 3xx, 4xx or 5xx code.
                IsSuccessStatus = ((int)value == 200) ? true : false;
            }
        }
        /// <summary>
        /// It is not marked as a data member and its setter is private, so its value comes only
        /// from the StatusCode setter.
        /// </summary>
        public virtual bool IsSuccessStatus
        {
            get
            {
                return _isSuccessStatus;
            }
            private set
            {
                _isSuccessStatus = value;
            }
        }

        //===[PUBLIC-METHODS]=================================================================
        public virtual void Update(string jsonInfoEstatus)
        {
            // Same copy as the JSON constructor but on an existing instance: a null parse leaves
            // every current value untouched.
            TInfoEstatus_DTO infoEstatus = JsonExtensions.FromJson<TInfoEstatus_DTO>(jsonInfoEstatus);
            bool isNull = ArgumentGuard.IsNull(infoEstatus);

            if (isNull == false)
            {
                this.Error = infoEstatus.Error;
                this.Mensaje = infoEstatus.Mensaje;
                this.StatusCode = infoEstatus.StatusCode;
            }
        }
        public virtual void Update(int error_nuevo, string mensaje_nuevo, HttpStatusCode statusCode_nuevo = HttpStatusCode.OK)
        {
            this.Error = error_nuevo;
            this.Mensaje = mensaje_nuevo;
            this.StatusCode = statusCode_nuevo;
        }
        public virtual void Update(string mensaje_nuevo, int error_nuevo, HttpStatusCode statusCode_nuevo = HttpStatusCode.OK)
        {
            this.Error = error_nuevo;
            this.Mensaje = mensaje_nuevo;
            this.StatusCode = statusCode_nuevo;
        }       
        /// <summary>
        /// The argument is read without a null check, so passing null throws
        /// NullReferenceException.
        /// </summary>
        public virtual void Update(TInfoEstatus_DTO estatus_nuevo)
        {
            this.Error = estatus_nuevo.Error;
            this.Mensaje = estatus_nuevo.Mensaje;
            this.StatusCode = estatus_nuevo.StatusCode;
        }


        public virtual void SetResult()
        {
            // HttpCodeKind.Success is 200, so a plain success leaves Error 200, an empty message
            // and IsSuccessStatus true.
            this.Error = (int)HttpCodeKind.Success;
            this.Mensaje = "";
            this.StatusCode = HttpStatusCode.OK;
        }
        /// <summary>
        /// These keep the caller's error number while forcing OK, so Error and StatusCode can
        /// differ, for example Error 7 with status 200 and IsSuccessStatus true.
        /// </summary>
        public virtual void SetResult(int error_nuevo, string mensaje_nuevo)
        {
            this.Error = error_nuevo;
            this.Mensaje = mensaje_nuevo;
            this.StatusCode = HttpStatusCode.OK;
        }
        public virtual void SetResult(string mensaje_nuevo, int error_nuevo)
        {
            this.Error = error_nuevo;
            this.Mensaje = mensaje_nuevo;
            this.StatusCode = HttpStatusCode.OK;
        }
        public virtual void SetResult(string mensaje_nuevo)
        {
            this.Error = (int)HttpCodeKind.Success;
            this.Mensaje = mensaje_nuevo;
            this.StatusCode = HttpStatusCode.OK;
        }


        /// <summary>
        /// Warnings are reported as 404 NotFound, which makes IsSuccessStatus false; the
        /// message-only form also sets Error to 404.
        /// </summary>
        public virtual void SetWarning(int error_nuevo, string mensaje_nuevo)
        {
            this.Error = error_nuevo;
            this.Mensaje = mensaje_nuevo;
            this.StatusCode = HttpStatusCode.NotFound;
        }
        public virtual void SetWarning(string mensaje_nuevo, int error_nuevo)
        {
            this.Error = error_nuevo;
            this.Mensaje = mensaje_nuevo;
            this.StatusCode = HttpStatusCode.NotFound;
        }
        public virtual void SetWarning(string mensaje_nuevo)
        {
            this.Error = (int)HttpCodeKind.NotFound;
            this.Mensaje = mensaje_nuevo;
            this.StatusCode = HttpStatusCode.NotFound;
        }


        /// <summary>
        /// Errors force status 500 InternalServerError; the forms without a number set Error to
        /// HttpCodeKind.InternalError, which is 500.
        /// </summary>
        public virtual void SetError(int error_nuevo, string mensaje_nuevo)
        {
            this.Error = error_nuevo;
            this.Mensaje = mensaje_nuevo;
            this.StatusCode = HttpStatusCode.InternalServerError;
        }
        public virtual void SetError(string mensaje_nuevo, int error_nuevo)
        {
            this.Error = error_nuevo;
            this.Mensaje = mensaje_nuevo;
            this.StatusCode = HttpStatusCode.InternalServerError;
        }
        public virtual void SetError(string mensaje_nuevo)
        {
            this.Error = (int)HttpCodeKind.InternalError;
            this.Mensaje = mensaje_nuevo;
            this.StatusCode = HttpStatusCode.InternalServerError;
        }
        /// <summary>
        /// Only the exception's Message is kept, not its type or stack trace; a null exception
        /// throws NullReferenceException.
        /// </summary>
        public virtual void SetError(Exception excepcion_nueva)
        {
            this.Error = (int)HttpCodeKind.InternalError;
            this.Mensaje = excepcion_nueva.Message;
            this.StatusCode = HttpStatusCode.InternalServerError;
        }
        //===[/PUBLIC-METHODS]================================================================

        //===[DESTRUCTOR]=============================================================
        //Destructor of the class named TInfoEstatus_DTO
        ~TInfoEstatus_DTO()
        {                      
        }
    }
}
