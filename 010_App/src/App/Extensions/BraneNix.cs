/*
 * Provides helpers that throw exceptions, build status objects and turn DataAnnotations validation
 * results into those status objects. The extension methods in ValidationExtensions create an
 * ObjectValidator for each call. It runs Validator.TryValidateObject and hands the collected
 * results to ValidationOutcome, which folds them into a TInfoEstatus_DTO holding an error count, a
 * message text and an HTTP status. Several codes, HTTP statuses and the validate-all flag are read
 * at run time through EmbeddedDataReader.ReadInt32, so their values are not visible here.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Diagnostics;
using System.Net;
using BraneNix.DTO;

namespace App.Extensions
{
    internal static class ExceptionFactory
    {
        /// <summary>
        /// Each of these members throws the named exception from inside its own body, so calling
        /// the method is what raises the exception. The declared Exception return type never yields
        /// a value.
        /// </summary>
        public static Exception ArgumentError() => throw new System.ArgumentException();
        public static Exception ArgumentNullError() => throw new System.ArgumentNullException();
        public static Exception ArgumentOutOfRangeError() => throw new System.ArgumentOutOfRangeException();
        public static Exception InvalidOperationError() => throw new System.InvalidOperationException();
        public static Exception InvalidStateError() => throw new System.InvalidOperationException();
        public static Exception InvalidOperationFault() => throw new System.InvalidOperationException();
        public static Exception InvalidOperationFailure() => throw new System.InvalidOperationException();
        public static Exception NotSupportedError() => throw new System.NotSupportedException();
        public static Exception NotImplementedError() => throw new System.NotImplementedException();
        public static Exception ArgumentError(string message) => throw new System.ArgumentException(message);
        public static Exception ArgumentNullError(string message) => throw new System.ArgumentNullException(message);
        public static Exception ArgumentOutOfRangeError(string message) => throw new System.ArgumentOutOfRangeException(message);
        public static Exception InvalidOperationError(string message) => throw new System.InvalidOperationException(message);
        public static Exception InvalidStateError(string message) => throw new System.InvalidOperationException(message);
        public static Exception InvalidOperationFault(string message) => throw new System.InvalidOperationException(message);
        public static Exception InvalidOperationFailure(string message) => throw new System.InvalidOperationException(message);
        public static Exception NotSupportedError(string message) => throw new System.NotSupportedException(message);
        public static Exception NotImplementedError(string message) => throw new System.NotImplementedException(message);
        public static Exception GenericError(string message) => throw new System.Exception(message);
        public static Exception UnspecifiedError() => throw new System.Exception();
        public static Exception UnspecifiedError(string message) => throw new System.Exception(message);
        public static Exception UnknownError() => throw new System.Exception();
        public static Exception UnknownError(string message) => throw new System.Exception(message);

        public static TInfoEstatus_DTO CreateEmptyStatus() => new TInfoEstatus_DTO();

        /// <summary>
        /// Takes the numeric code before the message. The HTTP status defaults to OK when the
        /// caller leaves it out.
        /// </summary>
        public static TInfoEstatus_DTO CreateStatus(int code, string message, HttpStatusCode statusCode = HttpStatusCode.OK) => new TInfoEstatus_DTO(code, message, statusCode);

        /// <summary>
        /// Same result as the overload above, with the message and code parameters in the other
        /// order.
        /// </summary>
        public static TInfoEstatus_DTO CreateStatus(string message, int code, HttpStatusCode statusCode = HttpStatusCode.OK) => new TInfoEstatus_DTO(code, message, statusCode);

        /// <summary>
        /// From here on, the code, the HTTP status or both are read through EmbeddedDataReader at
        /// the offset given. Each method reads its own offsets, so changing one method's values
        /// does not affect the others.
        /// </summary>
        public static TInfoEstatus_DTO CreateFailureStatus() => new TInfoEstatus_DTO(EmbeddedDataReader.ReadInt32(4870), "", (HttpStatusCode)EmbeddedDataReader.ReadInt32(4874));

        public static TInfoEstatus_DTO CreateFailureStatusWithMessage(string message) => new TInfoEstatus_DTO(EmbeddedDataReader.ReadInt32(4878), message, (HttpStatusCode)EmbeddedDataReader.ReadInt32(4882));

        public static TInfoEstatus_DTO CreateDefaultStatus() => new TInfoEstatus_DTO(EmbeddedDataReader.ReadInt32(4886), "", (HttpStatusCode)EmbeddedDataReader.ReadInt32(4890));

        public static TInfoEstatus_DTO CreateFallbackStatus() => new TInfoEstatus_DTO(EmbeddedDataReader.ReadInt32(4894), "", (HttpStatusCode)EmbeddedDataReader.ReadInt32(4898));

        public static TInfoEstatus_DTO CreateStatusFromMessage(string message) => new TInfoEstatus_DTO(EmbeddedDataReader.ReadInt32(4902), message, (HttpStatusCode)EmbeddedDataReader.ReadInt32(4906));

        public static TInfoEstatus_DTO CreateStatusFromMessage(int code, string message) => new TInfoEstatus_DTO(code, message, (HttpStatusCode)EmbeddedDataReader.ReadInt32(4910));

        public static TInfoEstatus_DTO CreateStatusFromMessage(string message, int code) => new TInfoEstatus_DTO(code, message, (HttpStatusCode)EmbeddedDataReader.ReadInt32(4914));

        public static TInfoEstatus_DTO CreateStatusForMessage(string message) => new TInfoEstatus_DTO(EmbeddedDataReader.ReadInt32(4918), message, (HttpStatusCode)EmbeddedDataReader.ReadInt32(4922));

        public static TInfoEstatus_DTO CreateStatusForMessage(int code, string message) => new TInfoEstatus_DTO(code, message, (HttpStatusCode)EmbeddedDataReader.ReadInt32(4926));

        public static TInfoEstatus_DTO CreateStatusForMessage(string message, int code) => new TInfoEstatus_DTO(code, message, (HttpStatusCode)EmbeddedDataReader.ReadInt32(4930));

        /// <summary>
        /// Extension on Exception that copies exception.Message into the status and uses code 1
        /// unless the caller gives another. A null exception throws NullReferenceException when
        /// Message is read.
        /// </summary>
        public static TInfoEstatus_DTO CreateStatusFromException(this System.Exception exception, int code = 1) => new TInfoEstatus_DTO(code, exception.Message, (HttpStatusCode)EmbeddedDataReader.ReadInt32(4934));
    }

    /// <summary>
    /// Holds a list of validation results and builds a status from them. Errors has a private
    /// setter, so only the constructor and the two ToStatus methods replace the list.
    /// </summary>
    internal sealed class ValidationOutcome
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private IList<ValidationResult> errors;

        /// <summary>
        /// Leaves errors null. HasErrors and ErrorCount read Errors.Count, so they need one of the
        /// ToStatus methods to set the list first.
        /// </summary>
        public ValidationOutcome()
        {
        }

        /// <summary>
        /// A null argument becomes an empty list, so Errors is never null after this constructor.
        /// </summary>
        public ValidationOutcome(IList<ValidationResult> validationErrors = null)
        {
            Errors = validationErrors ?? new List<ValidationResult>();
        }

        public IList<ValidationResult> Errors
        {
            get => errors;
            private set => errors = value;
        }

        public bool HasErrors
        {
            // The count is compared with a value read from embedded data rather than a literal, so
            // which counts mean there are errors depends on that stored value.
            get { return this.Errors.Count > EmbeddedDataReader.ReadInt32(4938); }
        }

        public int ErrorCount
        {
            get { return this.Errors.Count; }
        }

        /// <summary>
        /// Replaces the current Errors with the argument, or with an empty list when the argument
        /// is null. With errors, status.Error gets the full count while the message holds only the
        /// first entry. For example, three results give Error = 3 and a Mensaje made of the first
        /// ErrorMessage plus a newline.
        /// </summary>
        public TInfoEstatus_DTO ToStatusFirstMessage(IList<ValidationResult> validationErrors = null)
        {
            TInfoEstatus_DTO status = new TInfoEstatus_DTO();
            Errors = validationErrors ?? new List<ValidationResult>();
            if (HasErrors)
            {
                status.Error = Errors.Count;
                foreach (var result in Errors)
                {
                    status.Mensaje = status.Mensaje + result.ErrorMessage + Environment.NewLine;
                    // Stops after the first result. Without this break the method would produce
                    // the same output as ToStatusAllMessages.
                    break;
                }
                status.StatusCode = (HttpStatusCode)EmbeddedDataReader.ReadInt32(4942);
            }
            return status;
        }

        /// <summary>
        /// Same flow as ToStatusFirstMessage, but it appends every ErrorMessage, each followed by
        /// Environment.NewLine. Two results "A" and "B" add "A\nB\n" on a Unix newline.
        /// </summary>
        public TInfoEstatus_DTO ToStatusAllMessages(IList<ValidationResult> validationErrors = null)
        {
            TInfoEstatus_DTO status = new TInfoEstatus_DTO();
            Errors = validationErrors ?? new List<ValidationResult>();
            if (HasErrors)
            {
                status.Error = Errors.Count;
                foreach (var result in Errors)
                {
                    status.Mensaje = status.Mensaje + result.ErrorMessage + Environment.NewLine;
                }
                status.StatusCode = (HttpStatusCode)EmbeddedDataReader.ReadInt32(4946);
            }
            return status;
        }
    }

    /// <summary>
    /// Validates one entity with DataAnnotations. The results list is public and is replaced on
    /// each call, so after a call it holds only that call's findings.
    /// </summary>
    internal sealed class ObjectValidator<T> where T : class
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool isValid;

        public List<ValidationResult> results = new List<ValidationResult>();

        public bool IsValid
        {
            get => isValid;
            private set => isValid = value;
        }

        /// <summary>
        /// ValidationContext throws ArgumentNullException for a null entity. The fourth argument to
        /// TryValidateObject is validateAllProperties: when it is false, only [Required] attributes
        /// are checked.
        /// </summary>
        public ValidationOutcome ValidateToOutcome(T entity)
        {
            results = new List<ValidationResult>();
            ValidationContext context = new ValidationContext(entity, null, null);
            // IsValid records the library's verdict separately from the results that are returned,
            // so the outcome's HasErrors threshold and IsValid can disagree.
            IsValid = Validator.TryValidateObject(entity, context, results, EmbeddedDataReader.ReadInt32(4950) != 0);
            return new ValidationOutcome(results);
        }

        public TInfoEstatus_DTO ValidateToStatusFirst(T entity)
        {
            // The empty-constructed outcome gets its Errors list from ToStatusFirstMessage, which
            // sets it before reading the count.
            ValidationOutcome outcome = new ValidationOutcome();
            results = new List<ValidationResult>();
            ValidationContext context = new ValidationContext(entity, null, null);
            IsValid = Validator.TryValidateObject(entity, context, results, EmbeddedDataReader.ReadInt32(4954) != 0);
            return outcome.ToStatusFirstMessage(results);
        }

        public TInfoEstatus_DTO ValidateToStatusAll(T entity)
        {
            // Same steps as ValidateToStatusFirst, but the message is built from all results.
            ValidationOutcome outcome = new ValidationOutcome();
            results = new List<ValidationResult>();
            ValidationContext context = new ValidationContext(entity, null, null);
            IsValid = Validator.TryValidateObject(entity, context, results, EmbeddedDataReader.ReadInt32(4958) != 0);
            return outcome.ToStatusAllMessages(results);
        }
    }

    /// <summary>
    /// Each extension makes a fresh ObjectValidator, so nothing is shared between calls and the
    /// validator's IsValid and results are not kept after the call.
    /// </summary>
    internal static class ValidationExtensions
    {
        /// <summary>
        /// Returns the outcome with the raw results.
        /// </summary>
        public static ValidationOutcome ToOutcome<T>(this T entity) where T : class => new ObjectValidator<T>().ValidateToOutcome(entity);

        /// <summary>
        /// Returns a status whose message holds only the first error.
        /// </summary>
        public static TInfoEstatus_DTO ToStatusFirst<T>(this T entity) where T : class => new ObjectValidator<T>().ValidateToStatusFirst(entity);

        public static TInfoEstatus_DTO ToStatusAll<T>(this T entity) where T : class => new ObjectValidator<T>().ValidateToStatusAll(entity);
    }
}
