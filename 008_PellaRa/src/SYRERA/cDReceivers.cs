/*
 * Plain data holders: a receiver list whose entries each carry a phone, email and name as strings.
 */
namespace PellaRa.SYRERA
{
    using System.Collections.Generic;

    public class cDReceivers
    {
        public cDReceivers() {}

        /// <summary>
        /// Null until assigned, since the constructor does not create the list.
        /// </summary>
        public List<cDReceiversList> dReceiversList { get; set; }
    }

    public class cDReceiversList
    {
        public cDReceiversList() {}

        public string Phone { get; set; }
        public string Email { get; set; }
        public string Name { get; set; }
    }
}
