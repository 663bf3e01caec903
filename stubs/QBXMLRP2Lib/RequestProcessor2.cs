// Stand-in for the QuickBooks Desktop request processor (COM ProgId QBXMLRP2.RequestProcessor), a host program
// not to be had here. It keeps the session protocol (open, begin session, process, end, close) and answers each
// qbXML request the way QuickBooks does for an empty company file: every "...Rq" element of the request gets its
// "...Rs" element with statusCode 1 ("no matching object"), carrying the request's requestID.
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

        public void OpenConnection2(string appId, string appName, QBXMLRPConnectionType connType) => app = appName;

        public string BeginSession(string qbFileName, QBFileMode reqFileMode)
        {
            if (app == null) throw new COMException("The connection was not opened.");
            ticket = Guid.NewGuid().ToString("B");
            return ticket;
        }

        public string ProcessRequest(string ticketId, string inputRequest)
        {
            if (ticket == null || ticketId != ticket) throw new COMException("Invalid ticket.");
            var request = XDocument.Parse(inputRequest);
            var msgs = request.Descendants("QBXMLMsgsRq").FirstOrDefault();
            var rs = new XElement("QBXMLMsgsRs");
            if (msgs != null)
                foreach (var rq in msgs.Elements().Where(e => e.Name.LocalName.EndsWith("Rq")))
                {
                    var name = rq.Name.LocalName;
                    var r = new XElement(name.Substring(0, name.Length - 2) + "Rs",
                        new XAttribute("statusCode", "1"), new XAttribute("statusSeverity", "Info"),
                        new XAttribute("statusMessage", "A query request did not find a matching object in QuickBooks"));
                    if (rq.Attribute("requestID") != null) r.Add(new XAttribute("requestID", rq.Attribute("requestID").Value));
                    rs.Add(r);
                }
            return new XDocument(new XDeclaration("1.0", null, null), new XElement("QBXML", rs)).ToString();
        }

        public void EndSession(string ticketId) => ticket = null;
        public void CloseConnection() => app = null;
    }
}
