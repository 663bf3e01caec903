/*
 * Plain settings classes with public auto-properties and no behaviour beyond defaults. Credential
 * lists start empty, ImpresoraWindows takes a computed default, and two classes offer a static ctr
 * factory that fills every property. cCydeTra groups three settings objects and declares the
 * yes/no and VAT-type enums.
 */
using System.Collections.Generic;
using Newtonsoft.Json;
using A;

namespace CydeTra
{
    public class cImprimir
    {
        // ID
        public string id { get; set; }
        // Descrip
        public string Descrip { get; set; }
        // act
        public bool act { get; set; }
    }

    public class cFacturacionElectronica
    {
        // correlativoSA
        public bool correlativoSA { get; set; }
        // Proveedor
        public string Proveedor { get; set; }
        // Credenciales
        public List<string> Credenciales { get; set; } = new List<string>();
        // Testeo
        public bool Testeo { get; set; }
        // ImpresoraWindows
        public string ImpresoraWindows { get; set; } = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(24);
        // RepresentacionGrafica
        public bool RepresentacionGrafica { get; set; }
        // TipoRepresentacionGrafica
        public string TipoRepresentacionGrafica { get; set; }
        // Empresa
        public string Empresa { get; set; }
        // Password
        public string Password { get; set; }
    }

    public class cServicioDatos
    {
        // FuentesServicio
        public string FuentesServicio { get; set; }
        // Credenciales
        public List<string> Credenciales { get; set; } = new List<string>();
    }

    public class cOtraFuenteDatos
    {
        // FuenteDatos
        public string FuenteDatos { get; set; }
        // Credenciales
        public List<string> Credenciales { get; set; } = new List<string>();
    }

    public class cTopes
    {
        // MaxZ
        public decimal MaxZ { get; set; }
        // MaxDoc
        public decimal MaxDoc { get; set; }
        // MaxItem
        public decimal MaxItem { get; set; }

        /// <summary>
        /// Builds an instance in one call: ctr(1000m, 200m, 50m) yields MaxZ 1000, MaxDoc 200 and
        /// MaxItem 50. No order between the three limits is checked.
        /// </summary>
        public static cTopes ctr(decimal dMaxZ, decimal dMaxDoc, decimal dMaxItem)
        {
            return new cTopes
            {
                MaxZ = dMaxZ,               
                MaxDoc = dMaxDoc,
                MaxItem = dMaxItem
            };
        }
    }

    public class cMaxString
    {
        // iItem
        public int iItem { get; set; }
        // iRazonSocial
        public int iRazonSocial { get; set; }
        // iComentario
        public int iComentario { get; set; }
    }

    public class cFactor
    {
        // Factor
        public decimal Factor { get; set; }
        // FactorOtraM
        public decimal FactorOtraM { get; set; }
    }

    public class cCydeTra
    {
        // oRespProv
        public cRespProv oRespProv { get; set; }
        // oTransERP
        public cTransERP oTransERP { get; set; }
        // oConfig
        public cConfig oConfig { get; set; }

        /// <summary>
        /// The explicit values let a stored 0 or 1 be cast straight to No or Si.
        /// </summary>
        public enum eSiNo { No = 0, Si = 1 }
        /// <summary> TipoIVA of a line: 0 exempt (Service.TaxType.Exentas), 1 taxed at the general rate. </summary>
        public enum eTipoIVA { Exento = 0, Gravable = 1 }
    }

    /// <summary>
    /// Holds the number both as text and as an int, plus a Desde–Hasta range; nothing in this class
    /// keeps ValueStr and ValueInt in step or checks ValueInt against the range.
    /// </summary>
    public class cCorrelativos
    {
        // ValueStr
        public string ValueStr { get; set; }
        // ValueInt
        public int ValueInt { get; set; }
        // Desde
        public int Desde { get; set; }
        // Hasta
        public int Hasta { get; set; }
    }

    /// <summary>
    /// Unlike the Credenciales lists, liPag has no initializer, so it is null on a new instance
    /// until assigned.
    /// </summary>
    public class cIntrPagoImpFiscal
    {
        // Efectivo
        public string Efectivo { get; set; }
        // Cheque
        public string Cheque { get; set; }
        // Adelando
        public string Adelando { get; set; }
        // Impuesto
        public string Impuesto { get; set; }
        // Credito
        public string Credito { get; set; }
        // Tarjetas
        public string Tarjetas { get; set; }
        // UsarIGTF
        public bool UsarIGTF { get; set; }
        // ActTransaccionIGTF
        public bool ActTransaccionIGTF { get; set; }
        // CodTaxIGTF
        public string CodTaxIGTF { get; set; }
        // liPag
        public List<cIntTarImpFiscal> liPag { get; set; }
        // save
        public bool save { get; set; }
    }

    public class cIntTarImpFiscal
    {
        // Nro
        public int Nro { get; set; }
        // CodIP
        public string CodIP { get; set; }
        // Descrip
        public string Descrip { get; set; }
        // IGTF
        public bool IGTF { get; set; }

        /// <summary>
        /// Fills all four properties: ctr(1, "01", "Efectivo", false) gives Nro 1, CodIP "01",
        /// Descrip "Efectivo" and IGTF false.
        /// </summary>
        public static cIntTarImpFiscal ctr(int iNro, string sCodIP, string sDescrip, bool bIGTF)
        {
            return new cIntTarImpFiscal
            {
                Nro = iNro,
                CodIP = sCodIP,
                Descrip = sDescrip,
                IGTF = bIGTF
            };
        }
    }
}
