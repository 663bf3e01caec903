/*
 * Plain property containers that describe an email send request: a sender, recipient groups with
 * template data (subject, header, body, footer), a separate list of addresses to notify, and
 * attachments. There is no logic here; the nesting of the classes is the whole structure.
 */
using System.Collections.Generic;

namespace JalviMex.eMision
{
    public class cSendEmail
    {
        /// <summary>
        /// Each entry pairs its own recipient list with its own template data, so one request can
        /// carry different data for each recipient group.
        /// </summary>
        public List<cPersonalization> personalizations { get; set; }
        public cCorreo from { get; set; }
        public List<cCorreo> email_to_notify { get; set; }
        public List<cAttachment> attachments { get; set; }
    }

    public class cPersonalization
    {
        public List<cCorreo> to { get; set; }
        public cDynamicTemplateData dynamic_template_data { get; set; }
    }

    public class cDynamicTemplateData
    {
        public string subject { get; set; }
        public cHeaderEmail header { get; set; }
        public cBodyEmail body { get; set; }
        public cFooterEmail footer { get; set; }
    }

    public class cHeaderEmail
    {
        public string brand_name { get; set; }
    }

    public class cBodyEmail
    {
        public string customer_name { get; set; }
        public string document_type { get; set; }
        public string document_number { get; set; }
        public string alternative_text { get; set; }
        public string uuid { get; set; }
    }
    
    public class cFooterEmail
    {
        /// <summary>
        /// Held as a string rather than a number, so its formatting is left to the caller.
        /// </summary>
        public string year { get; set; }
        public string brand_name { get; set; }
        public string address { get; set; }
        public string telephone { get; set; }
    }

    public class cCorreo
    {
        public string email { get; set; }
        public string name { get; set; }
    }

    public class cAttachment
    {
        /// <summary>
        /// Nothing here enforces an encoding, so it must agree with the mime value that is sent
        /// alongside it.
        /// </summary>
        public string content { get; set; }
        public string mime { get; set; }
        public string filename { get; set; }
    }
}
