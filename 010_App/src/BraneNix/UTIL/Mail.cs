/*
 * Holds the parts of one mail and turns them into JSON. The caller fills a Mail with a sender, a
 * subject, personalizations of To and Bcc addresses, content blocks and attachments, and GetJson
 * then serializes it under the JsonProperty names. Each Add method creates its list on first use,
 * so a list stays null until something is added and is left out of the JSON until then. Attachment
 * also has two helpers that give a file's Base64 bytes and a MIME type from its extension; neither
 * of them sets any member itself.
 */
using System;
using System.Collections.Generic;
using System.IO;
using Newtonsoft.Json;

namespace BraneNix.UTIL
{
    /// <summary>
    /// The mail MailSender builds and posts: the v3 mail-send JSON body, with the same JSON names
    /// as the settings classes of this folder.
    /// </summary>
    public class Mail
    {
        [JsonProperty(PropertyName = "from")]
        public Email From { get; set; }

        [JsonProperty(PropertyName = "subject")]
        public string Subject { get; set; }

        [JsonProperty(PropertyName = "personalizations")]
        public List<Personalization> Personalization { get; set; }

        [JsonProperty(PropertyName = "content")]
        public List<Content> Contents { get; set; }

        [JsonProperty(PropertyName = "attachments")]
        public List<Attachment> Attachments { get; set; }

        /// <summary>
        /// Creates the list on the first call and appends to it on later calls, so personalizations
        /// keep the order in which they were added.
        /// </summary>
        public void AddPersonalization(Personalization personalization)
        {
            (Personalization ?? (Personalization = new List<Personalization>())).Add(personalization);
        }

        public void AddContent(Content content)
        {
            (Contents ?? (Contents = new List<Content>())).Add(content);
        }

        public void AddAttachment(Attachment attachment)
        {
            (Attachments ?? (Attachments = new List<Attachment>())).Add(attachment);
        }

        /// <summary>The JSON body; members never set are left out.</summary>
        public string GetJson()
        {
            // NullValueHandling.Ignore drops every null member, such as an unset From or an
            // attachments list that was never created, instead of writing null; a list that exists
            // but is empty is still written as [].
            return JsonConvert.SerializeObject(this, new JsonSerializerSettings { NullValueHandling = NullValueHandling.Ignore });
        }
    }

    public class Email
    {
        [JsonProperty(PropertyName = "email")]
        public string Address { get; set; }

        [JsonProperty(PropertyName = "name")]
        public string Name { get; set; }
    }

    public class Personalization
    {
        [JsonProperty(PropertyName = "to")]
        public List<Email> Tos { get; set; }

        [JsonProperty(PropertyName = "bcc")]
        public List<Email> Bccs { get; set; }

        /// <summary>
        /// Works like the lazy lists in Mail: Tos and Bccs stay null, and so are omitted from the
        /// JSON, until the first address is added.
        /// </summary>
        public void AddTo(Email email)
        {
            (Tos ?? (Tos = new List<Email>())).Add(email);
        }

        public void AddBcc(Email email)
        {
            (Bccs ?? (Bccs = new List<Email>())).Add(email);
        }
    }

    public class Content
    {
        [JsonProperty(PropertyName = "type")]
        public string Type { get; set; }

        [JsonProperty(PropertyName = "value")]
        public string Value { get; set; }
    }

    public class Attachment
    {
        [JsonProperty(PropertyName = "content")]
        public string Content { get; set; }

        [JsonProperty(PropertyName = "type")]
        public string Type { get; set; }

        [JsonProperty(PropertyName = "filename")]
        public string Filename { get; set; }

        [JsonProperty(PropertyName = "disposition")]
        public string Disposition { get; set; }

        [JsonProperty(PropertyName = "content_id")]
        public string ContentId { get; set; }

        /// <summary>The file's bytes as Base64 text.</summary>
        public string Base64String(string filePath)
        {
            // Reads the whole file into memory at once; a missing or unreadable file throws from
            // File.ReadAllBytes, and nothing here catches it.
            return Convert.ToBase64String(File.ReadAllBytes(filePath));
        }

        /// <summary>The MIME type for the file's extension; unknown ones are sent as bytes.</summary>
        public string MimeType(string filePath)
        {
            // Path.GetExtension keeps the dot and ToLowerInvariant makes the match ignore case, so
            // "Report.PDF" gives application/pdf; a name with no extension gives an empty string
            // and falls through to the default.
            switch (Path.GetExtension(filePath).ToLowerInvariant())
            {
                case ".pdf": return "application/pdf";
                case ".xml": return "application/xml";
                case ".json": return "application/json";
                case ".txt": return "text/plain";
                case ".htm":
                case ".html": return "text/html";
                case ".csv": return "text/csv";
                case ".png": return "image/png";
                case ".jpg":
                case ".jpeg": return "image/jpeg";
                case ".gif": return "image/gif";
                case ".zip": return "application/zip";
                case ".xls": return "application/vnd.ms-excel";
                case ".xlsx": return "application/vnd.openxmlformats-officedocument.spreadsheetml.sheet";
                default: return "application/octet-stream";
            }
        }
    }
}
