// Stand-in for the QuickBooks Desktop request processor (COM ProgId QBXMLRP2.RequestProcessor), a host program
// not to be had here. It keeps the session protocol (open, begin session, process, end, close) and answers each
// qbXML request from the company file named in BeginSession: an XML file whose root holds the company's qbXML
// "...Ret" elements (CompanyRet, CustomerRet, InvoiceRet, ItemServiceRet, ...). Each "XQueryRq" of the request gets
// its "XQueryRs" with the file's "X...Ret" elements that match the query's ListID / RefNumber / FromTxnDate filters
// (statusCode 0), or statusCode 1 ("no matching object") when none match or no file is open; HostQueryRq answers
// this stand-in's host (QuickBooks versions it speaks: 13.0). Each Rs carries the request's requestID.
using System;
using System.Linq;
using System.Runtime.InteropServices;
using System.Xml.Linq;

namespace QBXMLRP2Lib
{
    public enum QBXMLRPConnectionType { unknown = 0, localQBD = 1, remoteQBD = 2, localQBDLaunchUI = 3, remoteQBOE = 4 }
    public enum QBFileMode { qbFileOpenSingleUser = 0, qbFileOpenMultiUser = 1, qbFileOpenDoNotCare = 2 }

    [ProgId("QBXMLRP2.RequestProcessor")]
    public class RequestProcessor2
    {
        string app;
        string ticket;
        XElement company;

        public void OpenConnection2(string appId, string appName, QBXMLRPConnectionType connType) => app = appName;

        public string BeginSession(string qbFileName, QBFileMode reqFileMode)
        {
            if (app == null) throw new COMException("The connection was not opened.");
            ticket = Guid.NewGuid().ToString("B");
            company = System.IO.File.Exists(qbFileName) ? XElement.Load(qbFileName) : new XElement("Company");
            return ticket;
        }

        public string ProcessRequest(string ticketId, string inputRequest)
        {
            if (ticket == null || ticketId != ticket) throw new COMException("Invalid ticket.");
            var request = XDocument.Parse(inputRequest.Trim());
            var msgs = request.Descendants("QBXMLMsgsRq").FirstOrDefault();
            var rs = new XElement("QBXMLMsgsRs");
            if (msgs != null)
                foreach (var rq in msgs.Elements().Where(e => e.Name.LocalName.EndsWith("Rq")))
                {
                    var name = rq.Name.LocalName;
                    var r = new XElement(name.Substring(0, name.Length - 2) + "Rs");
                    if (rq.Attribute("requestID") != null) r.Add(new XAttribute("requestID", rq.Attribute("requestID").Value));
                    var found = Matches(rq).ToList();
                    if (found.Count > 0)
                        r.Add(new XAttribute("statusCode", "0"), new XAttribute("statusSeverity", "Info"), new XAttribute("statusMessage", "Status OK"), found);
                    else
                        r.Add(new XAttribute("statusCode", "1"), new XAttribute("statusSeverity", "Info"),
                            new XAttribute("statusMessage", "A query request did not find a matching object in QuickBooks"));
                    rs.Add(r);
                }
            return new XDocument(new XDeclaration("1.0", null, null), new XElement("QBXML", rs)).ToString();
        }

        /// <summary>The company's Ret elements of the queried kind ("ItemQueryRq" takes every Item...Ret) passing the filters.</summary>
        System.Collections.Generic.IEnumerable<XElement> Matches(XElement rq)
        {
            var kind = rq.Name.LocalName.Replace("QueryRq", "");
            if (kind == "Host")
                return new[] { new XElement("HostRet", new XElement("ProductName", "QBXMLRP2 stand-in"), new XElement("SupportedQBXMLVersion", "13.0")) };
            var ids = rq.Elements("ListID").Select(e => e.Value.Trim()).ToList();
            var refs = rq.Elements("RefNumber").Select(e => e.Value.Trim()).ToList();
            var from = (string)rq.Element("FromTxnDate");
            return company.Elements()
                .Where(e => e.Name.LocalName.StartsWith(kind) && e.Name.LocalName.EndsWith("Ret"))
                .Where(e => ids.Count == 0 || ids.Contains((string)e.Element("ListID")))
                .Where(e => refs.Count == 0 || refs.Contains((string)e.Element("RefNumber")))
                .Where(e => from == null || string.CompareOrdinal((string)e.Element("TxnDate") ?? "", from) >= 0)
                .Select(e => new XElement(e));
        }

        public void EndSession(string ticketId) => ticket = null;
        public void CloseConnection() => app = null;
    }
}
