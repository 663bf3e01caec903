/*
 * Validates an email message, turns it into a JSON document and posts that document over HTTP. The
 * outcome goes into Succeeded and ErrorMessage; it is not thrown. The argument constructor and
 * Configure fill the message fields and call SendJson. SendJson calls BuildPayload, which checks
 * the fields, builds JsonBody through the Mail, Personalization, Content and Attachment types, and
 * then posts it. AddAttachment records name-to-path pairs, and the files are read only when the
 * payload is built. ValidateRequest runs a similar chain of checks but fills the parameters
 * dictionary instead; numeric and text constants come from EmbeddedDataReader and
 * EmbeddedStringReader at fixed offsets.
 */
using System;
using System.Net;
using System.IO;
using System.Text;
using System.Collections.Generic;
using BraneNix.UTIL;

namespace App.Extensions
{
    /// <summary>
    /// Holds one message at a time; callers read the result of the last build or send from
    /// Succeeded and ErrorMessage, which each run resets at its start.
    /// </summary>
    internal sealed class MailSender : IDisposable
    {
        /// <summary>
        /// Target of the POST in SendJson; Configure overwrites it with a stored address, so a Url
        /// set before Configure does not survive it.
        /// </summary>
        private string url;
        private string contentType;
        private string mediaType;
        /// <summary>
        /// Passed to HttpWebRequest.Timeout, which counts milliseconds; the validation methods
        /// replace one stored sentinel value with a stored default before it is used.
        /// </summary>
        private int timeout;
        /// <summary>
        /// Output of BuildPayload and the exact text SendJson encodes and posts; it is only
        /// replaced when a build gets as far as serializing the mail.
        /// </summary>
        private string jsonBody;
        private bool keepAlive;
        private bool succeeded;
        private string errorMessage;
        /// <summary>
        /// Upper bound that BuildPayload checks against Recipients.Count and appends to its error
        /// message; ValidateRequest does not compare against it.
        /// </summary>
        private short maxRecipients;
        /// <summary>
        /// Filled only by ValidateRequest and never cleared, so its keys from one run are still
        /// present on the next.
        /// </summary>
        private Dictionary<string, string> parameters;
        private string fromAddress;
        private string replyTo;
        private List<string> recipients;
        private string preamble;
        private string subject;
        private string bodyText;
        private string senderDisplayName;
        private bool isHtml;
        /// <summary>
        /// Running sum kept by AddAttachment; it grows by the file length even when the file is not
        /// added to attachments.
        /// </summary>
        private long totalAttachmentSize;
        /// <summary>
        /// Static, so one value is shared by every instance; the AppendStamp property and Configure
        /// write this shared field.
        /// </summary>
        private static bool appendStamp;
        /// <summary>
        /// Key is the attachment name, later used as both file name and content id; value is the
        /// file path, which is read only when BuildPayload runs.
        /// </summary>
        private Dictionary<string, string> attachments;
        private bool disposed;

        /// <summary>
        /// Leaves the message empty; nothing is sent until Configure or SendJson is called.
        /// </summary>
        public MailSender()
        {
            this.url = "";            // URI
            this.contentType = "";
            this.mediaType = "";            // Content Type
            // The numeric defaults are read from the embedded data table at offsets separate from
            // those of the other constructor, so the two constructors agree only as far as that
            // table does.
            this.timeout = EmbeddedDataReader.ReadInt32(6478);         // Timeout
            this.jsonBody = "";
            this.keepAlive = EmbeddedDataReader.ReadInt32(6482) != 0;
            this.succeeded = EmbeddedDataReader.ReadInt32(6486) != 0;         // Status
            this.errorMessage = "";            // Status Description
            this.maxRecipients = (short)EmbeddedDataReader.ReadInt32(6490);        // To Addresses
            this.parameters = new Dictionary<string, string>(); //Custom Parameters
            this.fromAddress = "";            // Email
            this.replyTo = "";
            this.recipients = new List<string>();            // Tos Address
            this.preamble = "";
            this.subject = "";
            this.bodyText = "";
            this.senderDisplayName = "";
            this.isHtml = EmbeddedDataReader.ReadInt32(6494) != 0;         // Is Content Html?
            this.totalAttachmentSize = EmbeddedDataReader.ReadInt32(6498);             // File Size in Bytes
            this.attachments = new Dictionary<string, string>();            // File Attachments
            this.disposed = EmbeddedDataReader.ReadInt32(6502) != 0;         // Finalized
        }

        /// <summary>
        /// Sends during construction, because Configure calls SendJson; network and build failures
        /// are reported through Succeeded and ErrorMessage, not thrown from the constructor.
        /// </summary>
        public MailSender(string fromAddress, string recipient, string subject, string body, string senderName, bool isHtml = true, bool appendStamp = false)
        {
            this.url = "";            // URI
            this.contentType = "";
            this.mediaType = "";            // Content Type
            this.timeout = EmbeddedDataReader.ReadInt32(6506);         // Timeout
            this.jsonBody = "";
            this.keepAlive = EmbeddedDataReader.ReadInt32(6510) != 0;
            this.succeeded = EmbeddedDataReader.ReadInt32(6514) != 0;         // Status
            this.errorMessage = "";            // Status Description
            this.maxRecipients = (short)EmbeddedDataReader.ReadInt32(6518);          // To Addresses
            this.parameters = new Dictionary<string, string>(); //Custom Parameters
            this.fromAddress = "";            // Email
            this.replyTo = "";
            this.recipients = new List<string>();            // Tos Address
            this.preamble = "";
            this.subject = "";
            this.bodyText = "";
            this.senderDisplayName = "";
            this.isHtml = EmbeddedDataReader.ReadInt32(6522) != 0;         // Is Content Html?
            this.totalAttachmentSize = EmbeddedDataReader.ReadInt32(6526);             // File Size in Bytes
            this.attachments = new Dictionary<string, string>();            // File Attachments
            this.disposed = EmbeddedDataReader.ReadInt32(6530) != 0;         // Finalized
            // Must stay after the field setup: Configure calls Clear and Add on Recipients, which
            // would throw NullReferenceException before the list is created at the line above.
            this.Configure(fromAddress, recipient, subject, body, senderName, isHtml, appendStamp);
        }

        /// <summary>
        /// Runs once, before the first use of the type; any later AppendStamp assignment, including
        /// through Configure, replaces this value for all instances.
        /// </summary>
        static MailSender()
        {
            MailSender.appendStamp = EmbeddedDataReader.ReadInt32(6534) != 0;
        }

        public bool Succeeded
        {
            get { return this.succeeded; }
            set { this.succeeded = value; }
        }
        public string ErrorMessage
        {
            get { return this.errorMessage; }
            set { this.errorMessage = value; }
        }
        public string Url
        {
            get { return this.url; }
            set { this.url = value; }
        }
        public string ContentType
        {
            get { return this.contentType; }
            set { this.contentType = value; }
        }
        public string MediaType
        {
            get { return this.mediaType; }
            set { this.mediaType = value; }
        }
        public int Timeout
        {
            get { return this.timeout; }
            set { this.timeout = value; }
        }
        public string JsonBody
        {
            get { return this.jsonBody; }
            set { this.jsonBody = value; }
        }
        public bool KeepAlive
        {
            get { return this.keepAlive; }
            set { this.keepAlive = value; }
        }
        public string FromAddress
        {
            get { return this.fromAddress; }
            set { this.fromAddress = value; }
        }
        public string ReplyTo
        {
            get { return this.replyTo; }
            set { this.replyTo = value; }
        }
        /// <summary>
        /// The setter swaps in a caller's list, and Configure later clears and refills whichever
        /// list is current, so a caller-supplied list is changed in place.
        /// </summary>
        public List<string> Recipients
        {
            get { return this.recipients; }
            set { this.recipients = value; }
        }
        public string Preamble
        {
            get { return this.preamble; }
            set { this.preamble = value; }
        }
        public string Subject
        {
            get { return this.subject; }
            set { this.subject = value; }
        }
        public string BodyText
        {
            get { return this.bodyText; }
            set { this.bodyText = value; }
        }
        public string SenderDisplayName
        {
            get { return this.senderDisplayName; }
            set { this.senderDisplayName = value; }
        }
        public bool IsHtml
        {
            get { return this.isHtml; }
            set { this.isHtml = value; }
        }
        /// <summary>
        /// Instance syntax over a static field: setting it on one sender changes the stamping
        /// behavior of every other sender.
        /// </summary>
        public bool AppendStamp
        {
            get { return MailSender.appendStamp; }
            set { MailSender.appendStamp = value; }
        }
        /// <summary>
        /// Runs a first-failure-wins chain of checks and, when they pass, fills parameters as
        /// key-value pairs instead of building JSON; any exception ends in the catch, and the
        /// method returns the final Succeeded.
        /// </summary>
        internal bool ValidateRequest()
        {
            this.Succeeded = EmbeddedDataReader.ReadInt32(6114) != 0;
            this.ErrorMessage = "";
            try
            {
                // MediaType is kept only when its trimmed length exceeds a stored threshold; a
                // null, empty or too-short value is replaced by a stored default.
                this.MediaType = (!string.IsNullOrEmpty(this.MediaType) ? (this.MediaType.Trim().Length > EmbeddedDataReader.ReadInt32(6118) ? this.MediaType : EmbeddedStringReader.ReadString(19023)) : EmbeddedStringReader.ReadString(19023));
                if (this.Timeout == EmbeddedDataReader.ReadInt32(6122))
                {
                    this.Timeout = EmbeddedDataReader.ReadInt32(6126);
                }
                // Each check below uses the untrimmed Length, so a whitespace-only Url,
                // FromAddress, Subject or BodyText is judged by its raw length here, unlike in
                // BuildPayload.
                if ((string.IsNullOrEmpty(this.Url) ? EmbeddedDataReader.ReadInt32(6134) : (this.Url.Length == EmbeddedDataReader.ReadInt32(6130) ? 1 : 0)) != 0)
                {
                    this.Succeeded = EmbeddedDataReader.ReadInt32(6138) != 0;
                    this.ErrorMessage = EmbeddedStringReader.ReadString(19090);
                }
                else if ((string.IsNullOrEmpty(this.FromAddress) ? EmbeddedDataReader.ReadInt32(6146) : (this.FromAddress.Length == EmbeddedDataReader.ReadInt32(6142) ? 1 : 0)) != 0)
                {
                    this.Succeeded = EmbeddedDataReader.ReadInt32(6150) != 0;
                    this.ErrorMessage = EmbeddedStringReader.ReadString(19163);
                }
                else if ((this.Recipients.Count > EmbeddedDataReader.ReadInt32(6154) ? 1 : 0) == EmbeddedDataReader.ReadInt32(6158))
                {
                    this.Succeeded = EmbeddedDataReader.ReadInt32(6162) != 0;
                    this.ErrorMessage = EmbeddedStringReader.ReadString(19238);
                }
                else if ((string.IsNullOrEmpty(this.Subject) ? EmbeddedDataReader.ReadInt32(6170) : (this.Subject.Length == EmbeddedDataReader.ReadInt32(6166) ? 1 : 0)) != 0)
                {
                    this.Succeeded = EmbeddedDataReader.ReadInt32(6174) != 0;
                    this.ErrorMessage = EmbeddedStringReader.ReadString(19309);
                }
                else if ((string.IsNullOrEmpty(this.BodyText) ? EmbeddedDataReader.ReadInt32(6182) : (this.BodyText.Length == EmbeddedDataReader.ReadInt32(6178) ? 1 : 0)) != 0)
                {
                    this.Succeeded = EmbeddedDataReader.ReadInt32(6186) != 0;
                    this.ErrorMessage = EmbeddedStringReader.ReadString(19390);
                }
                else if ((ArgumentGuard.Contains(this.FromAddress, EmbeddedStringReader.ReadString(19465)) ? 1 : 0) == EmbeddedDataReader.ReadInt32(6190))
                {
                    this.Succeeded = EmbeddedDataReader.ReadInt32(6194) != 0;
                    this.ErrorMessage = EmbeddedStringReader.ReadString(19568);
                }
                else
                {
                    // Accumulates the accepted recipient addresses, joined with a stored separator
                    // string, for the parameters entry added later.
                    string text = "";
                    short num = (short)EmbeddedDataReader.ReadInt32(6198);
                    if ((this.Recipients.Count > EmbeddedDataReader.ReadInt32(6202) ? EmbeddedDataReader.ReadInt32(6206) : (this.Recipients != null ? 1 : 0)) != 0)
                    {
                        foreach (string current in this.Recipients)
                        {
                            // Recipients that contain the marker are accepted; the counter decides
                            // whether one starts the text or is appended after the separator.
                            if (ArgumentGuard.Contains(current, EmbeddedStringReader.ReadString(19465)))
                            {
                                if (num == EmbeddedDataReader.ReadInt32(6210))
                                {
                                    text = current;
                                }
                                else
                                {
                                    text = text + EmbeddedStringReader.ReadString(18639) + current;
                                }
                            }
                            else
                            {
                                // A recipient without the marker stops the loop with an error only
                                // when the counter matches the stored value read here; otherwise
                                // it is skipped silently.
                                if (num == EmbeddedDataReader.ReadInt32(6214))
                                {
                                    this.Succeeded = EmbeddedDataReader.ReadInt32(6218) != 0;
                                    this.ErrorMessage = EmbeddedStringReader.ReadString(19687);
                                    break;
                                }
                            }
                            // The counter advances for every entry, accepted or skipped, so it
                            // follows the position in Recipients rather than the number of
                            // accepted addresses.
                            num = (short)(num + EmbeddedDataReader.ReadInt32(6222));
                        }
                    }
                    if ((this.Succeeded ? 1 : 0) == EmbeddedDataReader.ReadInt32(6226))
                    {
                        // Dictionary.Add throws ArgumentException on an existing key, and
                        // parameters is never cleared, so a second passing run on the same
                        // instance ends in the catch below.
                        this.parameters.Add(EmbeddedStringReader.ReadString(19794), EmbeddedStringReader.ReadString(19811));
                        this.parameters.Add(EmbeddedStringReader.ReadString(19846), EmbeddedStringReader.ReadString(19861));
                        // Appends the stamp whatever AppendStamp says and writes it back into
                        // Subject, so each passing run lengthens Subject again; the subject entry
                        // below holds the stamped text.
                        this.Subject = this.Subject + EmbeddedStringReader.ReadString(13030) + AppPaths.Resolve(new QueryStringEncode().OK(9533280952288, -3954875372371086706));
                        this.parameters.Add(EmbeddedStringReader.ReadString(19882), text);
                        this.parameters.Add(EmbeddedStringReader.ReadString(19887), this.Subject);
                        // The body goes under one of two stored keys, chosen by IsHtml, so only
                        // one of them is present.
                        if (this.IsHtml == true)
                        {
                            this.parameters.Add(EmbeddedStringReader.ReadString(19902), this.BodyText);
                        }
                        else
                        {
                            this.parameters.Add(EmbeddedStringReader.ReadString(19911), this.BodyText);
                        }
                        this.parameters.Add(EmbeddedStringReader.ReadString(19920), this.FromAddress);
                        // The display-name entry is added only when this stored-value test passes;
                        // otherwise the key is absent.
                        if ((string.IsNullOrEmpty(this.SenderDisplayName) ? EmbeddedDataReader.ReadInt32(6234) : (this.SenderDisplayName.Length > EmbeddedDataReader.ReadInt32(6230) ? 1 : 0)) != 0)
                        {
                            this.parameters.Add(EmbeddedStringReader.ReadString(19929), this.SenderDisplayName);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                this.Succeeded = EmbeddedDataReader.ReadInt32(6238) != 0;
                this.ErrorMessage = ex.Message.ToString();
            }
            return this.Succeeded;
        }

        /// <summary>
        /// Does the same checks as ValidateRequest with trimmed lengths and a recipient limit, then
        /// serializes a Mail object into JsonBody; the return value equals Succeeded, which
        /// SendJson stores.
        /// </summary>
        internal bool BuildPayload()
        {
            this.Succeeded = EmbeddedDataReader.ReadInt32(6242) != 0;
            this.ErrorMessage = "";
            try
            {
                // Same normalization as in ValidateRequest, but the fallback comes from a
                // different stored string offset.
                this.MediaType = (!string.IsNullOrEmpty(this.MediaType) ? (this.MediaType.Trim().Length > EmbeddedDataReader.ReadInt32(6246) ? this.MediaType : EmbeddedStringReader.ReadString(19946)) : EmbeddedStringReader.ReadString(19946));
                if (this.Timeout == EmbeddedDataReader.ReadInt32(6250))
                {
                    this.Timeout = EmbeddedDataReader.ReadInt32(6254);
                }
                // Trimmed length here, so a value made only of spaces is judged by its length
                // after trimming, not by its raw length.
                if ((string.IsNullOrEmpty(this.Url) ? EmbeddedDataReader.ReadInt32(6262) : (this.Url.Trim().Length == EmbeddedDataReader.ReadInt32(6258) ? 1 : 0)) != 0)
                {
                    this.Succeeded = EmbeddedDataReader.ReadInt32(6266) != 0;
                    this.ErrorMessage = EmbeddedStringReader.ReadString(19090);
                }
                else if ((string.IsNullOrEmpty(this.FromAddress) ? EmbeddedDataReader.ReadInt32(6274) : (this.FromAddress.Trim().Length == EmbeddedDataReader.ReadInt32(6270) ? 1 : 0)) != 0)
                {
                    this.Succeeded = EmbeddedDataReader.ReadInt32(6278) != 0;
                    this.ErrorMessage = EmbeddedStringReader.ReadString(19163);
                }
                else if ((this.Recipients.Count > EmbeddedDataReader.ReadInt32(6282) ? 1 : 0) == EmbeddedDataReader.ReadInt32(6286))
                {
                    this.Succeeded = EmbeddedDataReader.ReadInt32(6290) != 0;
                    this.ErrorMessage = EmbeddedStringReader.ReadString(19238);
                }
                else if (this.Recipients.Count > this.maxRecipients)
                {
                    this.Succeeded = EmbeddedDataReader.ReadInt32(6294) != 0;
                    this.ErrorMessage = EmbeddedStringReader.ReadString(19979) + this.maxRecipients.ToString();
                }
                else if ((string.IsNullOrEmpty(this.Subject) ? EmbeddedDataReader.ReadInt32(6302) : (this.Subject.Trim().Length == EmbeddedDataReader.ReadInt32(6298) ? 1 : 0)) != 0)
                {
                    this.Succeeded = EmbeddedDataReader.ReadInt32(6306) != 0;
                    this.ErrorMessage = EmbeddedStringReader.ReadString(19309);
                }
                else if ((string.IsNullOrEmpty(this.BodyText) ? EmbeddedDataReader.ReadInt32(6314) : (this.BodyText.Trim().Length == EmbeddedDataReader.ReadInt32(6310) ? 1 : 0)) != 0)
                {
                    this.Succeeded = EmbeddedDataReader.ReadInt32(6318) != 0;
                    this.ErrorMessage = EmbeddedStringReader.ReadString(19390);
                }
                else if ((ArgumentGuard.Contains(this.FromAddress, EmbeddedStringReader.ReadString(19465)) ? 1 : 0) == EmbeddedDataReader.ReadInt32(6322))
                {
                    this.Succeeded = EmbeddedDataReader.ReadInt32(6326) != 0;
                    this.ErrorMessage = EmbeddedStringReader.ReadString(19568);
                }
                else
                {
                    string text = "";
                    short num = (short)EmbeddedDataReader.ReadInt32(6330);
                    if ((this.Recipients.Count > EmbeddedDataReader.ReadInt32(6334) ? EmbeddedDataReader.ReadInt32(6338) : (this.Recipients != null ? 1 : 0)) != 0)
                    {
                        foreach (string current in this.Recipients)
                        {
                            if (ArgumentGuard.Contains(current, EmbeddedStringReader.ReadString(19465)))
                            {
                                if (num == EmbeddedDataReader.ReadInt32(6342))
                                {
                                    text = current;
                                }
                                else
                                {
                                    text = text + EmbeddedStringReader.ReadString(18639) + current;
                                }
                            }
                            else
                            {
                                if (num == EmbeddedDataReader.ReadInt32(6346))
                                {
                                    this.Succeeded = EmbeddedDataReader.ReadInt32(6350) != 0;
                                    this.ErrorMessage = EmbeddedStringReader.ReadString(19687);
                                    break;
                                }
                            }
                            num = (short)(num + EmbeddedDataReader.ReadInt32(6354));
                        }
                    }
                    // Building only goes ahead when Succeeded compares equal to a stored flag
                    // value; the checks and the recipient loop above are the only places that set
                    // Succeeded after the reset.
                    if ((this.Succeeded ? 1 : 0) == EmbeddedDataReader.ReadInt32(6358))
                    {
                        // Subject is overwritten with the stamped text, so each later build on the
                        // same instance appends another stamp: "Hi" becomes "Hi" plus a separator
                        // and a stamp, then gains a second one.
                        if (this.AppendStamp == true)
                        {
                            this.Subject = this.Subject + EmbeddedStringReader.ReadString(13030) + AppPaths.Resolve(new QueryStringEncode().OK(9533280952288, -3954875372371086706));
                        }

                        // The mail objects live only inside this try; the JSON text is the only
                        // thing kept from them.
                        Mail mail = new Mail();
                        Personalization personalization = new Personalization();
                        try
                        {
                            Email email = new Email();
                            email.Address = this.FromAddress;
                            email.Name = this.SenderDisplayName;
                            mail.From = email;
                            mail.Subject = this.Subject;
                            // Builds a separator array whose length, slot and character all come
                            // from stored values, and then splits the joined recipient text with
                            // it.
                            char[] separators = new char[EmbeddedDataReader.ReadInt32(6362)];
                            separators[EmbeddedDataReader.ReadInt32(6366)] = (char)EmbeddedDataReader.ReadInt32(6370);
                            string[] array = text.ToString().Split(separators);
                            // Recipients are added only when the joined text is longer than a
                            // stored length; otherwise the personalization below carries no
                            // addresses.
                            if (text.Length > EmbeddedDataReader.ReadInt32(6374))
                            {
                                num = (short)EmbeddedDataReader.ReadInt32(6378);
                                string[] array2 = array;
                                for (int i = EmbeddedDataReader.ReadInt32(6382); i < array2.Length; i += EmbeddedDataReader.ReadInt32(6394))
                                {
                                    string text2 = array2[i];
                                    // The counter chooses the list for each address: one that
                                    // matches the stored value goes into To, and every other one
                                    // goes into Bcc.
                                    if (num == EmbeddedDataReader.ReadInt32(6386))
                                    {
                                        Email email2 = new Email();
                                        email2.Address = text2;
                                        // Every recipient gets the same display name, taken from
                                        // the same call.
                                        email2.Name = new QueryStringEncode().OK(14792606854, 1279341701976879063);
                                        personalization.AddTo(email2);
                                    }
                                    else
                                    {
                                        Email email3 = new Email();
                                        email3.Address = text2;
                                        email3.Name = new QueryStringEncode().OK(14792606854, 1279341701976879063);
                                        personalization.AddBcc(email3);
                                    }
                                    num = (short)(num + EmbeddedDataReader.ReadInt32(6390));
                                }
                            }
                            // Added even when the loop above added no addresses.
                            mail.AddPersonalization(personalization);
                            Content content = new Content();
                            // The content type text comes from one of two stored strings, chosen
                            // by IsHtml.
                            if (this.IsHtml == true)  // Isb HTML Content
                            {
                                content.Type = EmbeddedStringReader.ReadString(20098);
                            }
                            else
                            {
                                content.Type = EmbeddedStringReader.ReadString(20117);
                            }
                            content.Value = this.BodyText;
                            mail.AddContent(content);
                            content = null;
                            // Files are read here, at build time, so a path recorded by
                            // AddAttachment must still point to a readable file when SendJson
                            // runs.
                            foreach (KeyValuePair<string, string> current2 in this.attachments)
                            {
                                Attachment attachment = new Attachment();
                                try
                                {
                                    // A failure while reading or typing one file is passed on,
                                    // so the build fails and Succeeded and ErrorMessage report it.
                                    attachment.Content = attachment.Base64String(current2.Value);
                                    // The MIME type comes from the file path rather than from the
                                    // attachment name.
                                    attachment.Type = attachment.MimeType(current2.Value);
                                    attachment.Filename = current2.Key;
                                    attachment.Disposition = EmbeddedStringReader.ReadString(20138);
                                    // The attachment name serves as both file name and content id;
                                    // the attachments dictionary keeps these names unique.
                                    attachment.ContentId = current2.Key;
                                    mail.AddAttachment(attachment);
                                }
                                catch (Exception)
                                {
                                    throw;
                                }
                                finally
                                {
                                    attachment = null;
                                }
                            }
                            // Reached only when every step succeeded; on any earlier failure
                            // JsonBody keeps whatever an earlier build left in it.
                            this.JsonBody = mail.GetJson();
                        }
                        catch (Exception ex)
                        {
                            this.Succeeded = EmbeddedDataReader.ReadInt32(6398) != 0;
                            this.ErrorMessage = ex.Message.ToString();
                        }
                        finally
                        {
                            personalization = null;
                            mail = null;
                        }
                    }
                }
            }
            catch (Exception ex2)
            {
                this.Succeeded = EmbeddedDataReader.ReadInt32(6402) != 0;
                this.ErrorMessage = ex2.Message.ToString();
            }
            return this.Succeeded;
        }

        /// <summary>
        /// This sends at once through SendJson. Attachments added afterwards are not part of that
        /// send. The recipient replaces any earlier one, so calling Configure again sends the new
        /// message to its own recipient only.
        /// </summary>
        public void Configure(string fromAddress, string recipient, string subject, string body, string senderName, bool isHtml = true, bool appendStamp = false)
        {
            this.Url = EmbeddedStringReader.ReadString(20159);
            this.FromAddress = fromAddress;
            this.Recipients.Clear();
            this.Recipients.Add(recipient);
            this.Subject = subject;
            this.IsHtml = isHtml;
            this.BodyText = body;
            this.SenderDisplayName = senderName;
            this.AppendStamp = appendStamp;
            this.SendJson();
        }

        /// <summary>
        /// Records a name-to-path pair and adds the file's length to totalAttachmentSize; it
        /// reports problems through Succeeded and ErrorMessage, but the next BuildPayload resets
        /// both.
        /// </summary>
        public void AddAttachment(string attachmentName, string filePath)
        {
            string text = "";
            // Starts from a stored value, which is what gets added to the total when reading the
            // file length fails.
            long num = EmbeddedDataReader.ReadInt32(6406);
            FileInfo fileInfo = null;
            try
            {
                fileInfo = new FileInfo(filePath);
                text = fileInfo.Name;
                num = fileInfo.Length;
                // A null name is replaced by the file name taken from the path; the other cases
                // depend on the stored comparison values.
                if (attachmentName == null || (!string.IsNullOrEmpty(attachmentName) ? EmbeddedDataReader.ReadInt32(6414) : (attachmentName.Trim().Length == EmbeddedDataReader.ReadInt32(6410) ? 1 : 0)) != 0)
                {
                    attachmentName = text;
                }
                // The pair is added only when the ContainsKey result matches a stored flag, so a
                // name that is already present keeps its first path.
                if ((this.attachments.ContainsKey(attachmentName) ? 1 : 0) == EmbeddedDataReader.ReadInt32(6418))
                {
                    this.attachments.Add(attachmentName, filePath);
                }
            }
            catch (Exception ex)
            {
                this.Succeeded = EmbeddedDataReader.ReadInt32(6422) != 0;
                this.ErrorMessage = EmbeddedStringReader.ReadString(20234) + ex.Message.ToString();
            }
            finally
            {
                // Runs in every case, so the total grows even when the file was a duplicate or the
                // add failed.
                this.totalAttachmentSize += num;
                fileInfo = null;
            }
        }

        /// <summary>
        /// Builds the payload and, when that passes, posts JsonBody to Url; every outcome,
        /// including HTTP errors, is reported through Succeeded and ErrorMessage rather than
        /// thrown.
        /// </summary>
        public void SendJson()
        {
            HttpWebRequest httpWebRequest = null;
            HttpWebResponse httpWebResponse = null;
            Stream stream = null;
            string text = "";
            try
            {
                // Replaces any Succeeded or ErrorMessage left by AddAttachment, because
                // BuildPayload resets both at its start.
                this.Succeeded = this.BuildPayload();
                if ((this.Succeeded ? 1 : 0) == EmbeddedDataReader.ReadInt32(6426))
                {
                    try
                    {
                        byte[] bytes = null;
                        // ContentLength must be the byte count, not the character count: "é" is
                        // one character but two UTF-8 bytes.
                        bytes = Encoding.UTF8.GetBytes(this.JsonBody);
                        // The cast throws InvalidCastException when Url has a scheme that is not
                        // HTTP, and Create throws UriFormatException when Url is malformed; the
                        // outer catch handles both.
                        httpWebRequest = (HttpWebRequest)WebRequest.Create(this.Url);
                        // The content type is the normalized MediaType followed by a stored
                        // suffix; Accept gets the bare MediaType.
                        httpWebRequest.ContentType = this.MediaType + EmbeddedStringReader.ReadString(20303);
                        httpWebRequest.Accept = this.MediaType;
                        httpWebRequest.Timeout = this.Timeout;
                        httpWebRequest.KeepAlive = EmbeddedDataReader.ReadInt32(6430) != 0;
                        httpWebRequest.UserAgent = EmbeddedStringReader.ReadString(20332);
                        // Uses the single-string overload of Headers.Add, which expects the header
                        // name and value together in one "name:value" string.
                        httpWebRequest.Headers.Add(EmbeddedStringReader.ReadString(20361));
                        // ContentLength and Method must be set before GetRequestStream;
                        // HttpWebRequest rejects changes to them once the request has started.
                        httpWebRequest.ContentLength = (long)bytes.Length;
                        httpWebRequest.Method = EmbeddedStringReader.ReadString(20545);
                        stream = httpWebRequest.GetRequestStream();
                        stream.Write(bytes, EmbeddedDataReader.ReadInt32(6434), bytes.Length);
                        // The body stream is flushed and closed before GetResponse, so that the
                        // full body has been written when the response is requested.
                        stream.Flush();
                        stream.Close();
                        // HttpWebRequest throws WebException for error status codes, so the branch
                        // below only sees responses that did not throw.
                        httpWebResponse = (HttpWebResponse)httpWebRequest.GetResponse();
                        // The upper-cased status text is used only in the failure message.
                        text = httpWebResponse.StatusDescription.ToString().ToUpper();

                        HttpStatusCode statusCode = httpWebResponse.StatusCode;
                        // Only two status codes, both read from stored values, count as success;
                        // any other code that comes back without an exception is a failure.
                        if ((int)statusCode != EmbeddedDataReader.ReadInt32(6438) && (int)statusCode != EmbeddedDataReader.ReadInt32(6442))
                        {
                            this.Succeeded = EmbeddedDataReader.ReadInt32(6450) != 0;
                            this.ErrorMessage = EmbeddedStringReader.ReadString(20625) + text;
                        }
                        else
                        {
                            this.Succeeded = EmbeddedDataReader.ReadInt32(6446) != 0;
                            this.ErrorMessage = EmbeddedStringReader.ReadString(20554);
                        }
                    }
                    catch (WebException ex)
                    {
                        // The message combines the exception text and its WebExceptionStatus, each
                        // after a stored label.
                        this.Succeeded = EmbeddedDataReader.ReadInt32(6454) != 0;
                        this.ErrorMessage = EmbeddedStringReader.ReadString(20686) + ex.Message.ToString() + EmbeddedStringReader.ReadString(20771);
                        this.ErrorMessage = this.ErrorMessage + EmbeddedStringReader.ReadString(20776) + ex.Status.ToString();
                    }
                }
            }
            catch (Exception ex2)
            {
                // Handles non-web failures, such as the URI and cast errors from creating the
                // request.
                this.Succeeded = EmbeddedDataReader.ReadInt32(6458) != 0;
                this.ErrorMessage = EmbeddedStringReader.ReadString(20793) + ex2.Message.ToString();
            }
            finally
            {
                if (httpWebResponse != null)
                {
                    // Closing the response releases its connection for reuse; the stream was
                    // already closed on the normal path.
                    httpWebResponse.Close();
                }
                httpWebResponse = null;
                stream = null;
                httpWebRequest = null;
            }
        }

        /// <summary>
        /// Sets the disposed flag and stops the finalizer from running; the class holds no other
        /// resources to release.
        /// </summary>
        public void Dispose()
        {
            this.ReleaseResources(EmbeddedDataReader.ReadInt32(6462) != 0);
            GC.SuppressFinalize(this);
        }

        protected void ReleaseResources(bool disposing)
        {
            // Only assigns the disposed field; the disposing argument is not read.
            this.disposed = EmbeddedDataReader.ReadInt32(6470) != 0;
        }

        ~MailSender()
        {
            // Runs only if Dispose was never called, and does the same flag assignment.
            this.ReleaseResources(EmbeddedDataReader.ReadInt32(6474) != 0);
            GC.SuppressFinalize(this);
        }
    }
}
