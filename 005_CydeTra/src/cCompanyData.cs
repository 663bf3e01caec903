/*
 * Plain holder for company header data: name, address, phone, email, fiscal ID, a version number
 * and two decimal factors.
 */
using System;

namespace CydeTra
{
    public class cCompanyData
    {
        public string Descrip { get; set; }
        public string Direc { get; set; }
        public string Telef { get; set; }
        public string Email { get; set; }
        public int idVersion {get;set;}
        public string idFiscal { get; set; }
        public Decimal Factor { get; set; }
        public Decimal FactorM { get; set; }
    }
}
