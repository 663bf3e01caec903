using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;

namespace CydeTra
{
    /// <summary>
    /// Holds one sales document read from the business system for fiscal printing or electronic
    /// invoicing. It carries the header, amounts and notes, and the nested client, lines, taxes,
    /// payments and references. The derived properties compute their values on each read.
    /// </summary>
    public class cTransERP
    {
        public cTransERP()
        { }

        /// <summary> Client types of cClient.TipoCli (1 consumer without tax id, 2 foreign), as the senders read them. </summary>
        public enum TIPOCLI { PERSONA = 1, EXTRANJERO = 2 }

        #region   === Propiedades de Cabecera de la Factura ====
        /// <summary> Valor leido de la columna NROUNICO de la Tabla FAVE, se marca como input para que no se refresque cuando quieren actualizar campos de Erp </summary> 
        public int NroUnico { get; set; }
        /// <summary> Valor leido de la columna CODSUCU de la Tabla FAVE, se marca como input para que no se refresque cuando quieren actualizar campos de Erp </summary> 
        public string CodSucu { get; set; }
        /// <summary> Valor leido de la columna TIPO de la Tabla FAVE, se marca como input para que no se refresque cuando quieren actualizar campos de Erp </summary> 
        public string TipoFac { get; set; } = "";
        /// <summary> Valor que indica si es ANULACION o no </summary> 
        public string Tipo { get; set; } = "";

        /// <summary> Descripción que se muestra del documento, para ENFACTURA era TIPO de la factura </summary> 
        public string TipoDesc
        {
            get
            {
                // For Chile the description is the first three characters of the document number,
                // or the whole number when it is shorter. Every other country maps the type
                // letter.
                switch (Pais)
                {
                    case ("CL"):
                        // NumeroD must not be null when Pais is "CL".
                        return NumeroD.Length >= 3 ? NumeroD.Substring(0, 3) : NumeroD;
                    default:
                        // Only "F" and "N" have readable names.
                        switch (TipoFac)
                        {
                            case ("F"):
                                return "Factura";
                            case ("N"):
                                return "Nota crédito";
                        }
                        // A type letter with no mapping is shown unchanged.
                        return TipoFac;
                }
            }
        }

        /// <summary> Valor que se utiliza para la relación con la factura Afectada, ENFACTURA no lo tenía en su objeto, pero lo setean en el request para otros usos </summary> 
        public string OTipo { get; set; } = "";
        /// <summary> Número del documento </summary> 
        public string NumeroD { get; set; } = "";

        /// <summary> Schema-0024 (date|DateTime|datetime): Valor para la Fecha de la Factura </summary> 
        public DateTime FechaE { get; set; } = DateTime.Now;

        /// <summary> Schema-0044 (simpleType(String-6)): RIF del Cliente </summary> 
        public string ID3 { get; set; } = "";

        /// <summary> Schema-0045 (simpleType(String-100)): Descripción del cliente </summary> 
        public string Descrip { get; set; } = "";

        /// <summary> Descripción del Cliente, tomando la más completa entre la del documento y la de la tabla de CLIE </summary> 
        public string getClieDescrip
        {
            get
            {
                // A client description that starts with "Responsable de" is set aside for the
                // document's own Descrip. With no oClient, this yields null.
                string clieDescrip = oClient?.Descrip?.StartsWith("Responsable de") == true ? Descrip : oClient?.Descrip;
                // The extended client description wins only when it is strictly longer than the
                // chosen one. A null chosen description counts as length 0, so any non-empty
                // DescripExt wins then.
                return oClient?.DescripExt?.Length > (clieDescrip?.Length ?? 0) ? oClient.DescripExt : clieDescrip;
            }
        }
        public string Direc1 { get; set; } = "";

        /// <summary> Schema-0062 (cadenaLarga5Type): Cumuna o Estado del cliente </summary> 
        public string Direc2 { get; set; } = "";
        /// <summary> Schema-0063 (simpleType(String-32)): Municipio o Ciudad del Cliente </summary> 
        public string Direc3 { get; set; } = "";

        /// <summary> Schema-0065 (simpleType(String-30)): Telefono del Cliente </summary> 
        public string Telef { get; set; } = "";

        /// <summary> Schema-0033 (simpleType(String-20)): Número de control de la Factura </summary> 
        public string NroCtrol { get; set; } = "";

        /// <summary> Schema-0034 (simpleType(String-20)): Número de la Retención </summary> 
        public string NumeroR { get; set; } = "";

        /// <summary> Schema-0019 (montoDomTransType(simpleType(Decimal-22_2))): Monto Total de la Factura </summary> 
        public decimal Monto { get; set; } = 0;

        /// <summary> Schema-0020 (montoDomTransType(simpleType(Decimal-22_2))): Monto Total de los Items de la Factura </summary> 
        public decimal MontoItems { get; set; } = 0;

        /// <summary> Schema-0021 (montoForTransType(simpleType(Decimal-22_2))): Monto Total de la Factura en la Moneda de Transacción </summary> 
        public decimal MontoOri { get; set; } = 0;

        /// <summary> Schema-0022 (montoForTransType(simpleType(Decimal-22_2))): Monto Total de los Items de la Factura en la Moneda de Transacción </summary> 
        public decimal MontoItemsOri { get; set; } = 0;

        /// <summary> Schema-0057 (montoForTransType(simpleType(Decimal-22_2))): Monto Total Descuentos en la Factura en la Moneda de Transacción </summary> 
        public decimal DescuentosOri { get; set; } = 0;

        /// <summary> Schema-0058 (montoDomTransType(simpleType(Decimal-22_2))): Monto Total Descuentos en la Factura en la Moneda Nacional </summary> 
        public decimal Descuentos { get; set; } = 0;

        /// <summary> Shema-0069: Es un campo que se puede usar para numericos, en WAPOS se le setea el Porcentaje de Descuento de la Factura </summary> 
        public decimal DescuentosPorc { get; set; } = 0;

        /// <summary> Shema-0070: Es un campo que se puede usar para numericos, en WAPOS se le setea el Monto Parcial del Descuento calculado </summary> 
        public decimal DescuentosParcial { get; set; } = 0;

        /// <summary> Schema-0031 (montoDomTransType(simpleType(Decimal-22_2))): Monto Gravable de la Factura </summary> 
        public decimal TGravable { get; set; } = 0;

        /// <summary> Schema-0032 (montoDomTransType(simpleType(Decimal-22_2))): Monto Exento de la Factura </summary> 
        public decimal TExento { get; set; } = 0;

        /// <summary> Schema-0027 (montoDomTransType(simpleType(Decimal-22_2))): Monto del Impuesto sobre la venta de la Factura </summary> 
        public decimal MontoImp { get; set; } = 0;

        /// <summary> Schema-0029 (montoDomTransType(simpleType(Decimal-22_2))): Monto de la Retención del IVA sobre la Factura </summary> 
        public decimal RetenIVA { get; set; } = 0;

        /// <summary> Schema-0031 (montoDomTransType(simpleType(Decimal-22_2))): Monto del Flete enviado de la Factura </summary> 
        public decimal Fletes { get; set; } = 0;

        /// <summary> Schema-0044 (montoDomTransType(simpleType(Decimal-22_2))): Monto Grabable de la Factura para cálculo del GTIF </summary> 
        public decimal TGravableIGTF { get; set; } = 0;

        /// <summary> Schema-0045 (montoDomTransType(simpleType(Decimal-22_2))): Monto Total del Impuesto IGTF sobre la Factura </summary> 
        public decimal MtoIGTF { get; set; } = 0;

        /// <summary> Schema-0035 (montoDomTransType(simpleType(Decimal-22_2))): Monto Total de la Factura con todos los impuestos </summary> 
        public decimal MtoTotal { get; set; } = 0;

        /// <summary> Schema-0043 (simpleType(String "V")): Por lo menos coloca una V indicando que es una Factura Emitida </summary> 
        public string V { get; set; }

        /// <summary> Schema-0054 (simpleType(String-10)): Código el Cliente </summary> 
        public string CodClie { get; set; }

        /// <summary> Schema-0050 (simpleType(String-10)): Código del Usuario que realiza la Factura </summary> 
        public string CodUsua { get; set; } = "";

        /// <summary> Schema-0097 (simpleType(String-6)): Coodigo del vendedor </summary> 
        public string CodVend { get; set; } = "";

        /// <summary> Schema-0108 (simpleType(String-30)): Descripción del Vendedor </summary> 
        public string DescVend { get; set; } = "";

        /// <summary> Schema-0011 (montoOriType(simpleType(Decimal-22_2))): Monto Total del Efectivo ($) de la Factura </summary> 
        public decimal CancelE { get; set; }

        /// <summary> Schema-0012 (montoOriType(simpleType(Decimal-22_2))): Monto Total en Tarjetas ($) de la Factura </summary> 
        public decimal CancelT { get; set; }

        /// <summary> Schema-0013 (montoOriType(simpleType(Decimal-22_2))): Monto Total del Cheques ($) de la Factura </summary> 
        public decimal CancelC { get; set; }

        /// <summary> Schema-0014 (montoOriType(simpleType(Decimal-22_2))): Monto Total Insumos Propio ($) de la Factura </summary> 
        public decimal CancelI { get; set; }

        /// <summary> Schema-0015 (montoOriType(simpleType(Decimal-22_2))): Monto Total de Anticipos ($) de la Factura </summary> 
        public decimal CancelA { get; set; }

        /// <summary> Schema-0011 (montoOriType(simpleType(Decimal-22_2))): Monto Total de Contado de la Factura </summary> 
        public decimal Contado { get; set; }

        /// <summary> Schema-0012 (montoOriType(simpleType(Decimal-22_2))): Monto Total de a Credito (Cuentas x Cobrar) de la Factura </summary> 
        public decimal Credito { get; set; }

        /// <summary> Schema-0048 (simpleType(String-20)): Valor de relación con la factura Afectada </summary> 
        public string ONumero { get; set; }

        /// <summary> Schema-0049 (simpleType(String-10)): Código Estación que genera la Factura </summary> 
        public string CodEsta { get; set; } = "";

        /// <summary> Schema-0066 (simpleType(String-(Max))): Notas de la Factura </summary> 
        public string Notas1 { get; set; } = "";
        /// <summary> Schema-0067 (simpleType(String-(Max))): Notas de la Factura </summary> 
        public string Notas2 { get; set; } = "";
        /// <summary> Schema-0068 (simpleType(String-(Max))): Notas de la Factura </summary> 
        public string Notas3 { get; set; } = "";
        /// <summary> Schema-0069 (simpleType(String-(Max))): Notas de la Factura </summary> 
        public string Notas4 { get; set; } = "";
        /// <summary> Schema-0070 (simpleType(String-(Max))): Notas de la Factura </summary> 
        public string Notas5 { get; set; } = "";
        /// <summary> Schema-0071 (simpleType(String-(Max))): Notas de la Factura </summary> 
        public string Notas6 { get; set; } = "";
        /// <summary> Schema-0072 (simpleType(String-(Max))): Notas de la Factura </summary> 
        public string Notas7 { get; set; } = "";
        /// <summary> Schema-0073 (simpleType(String-(Max))): Notas de la Factura </summary> 
        public string Notas8 { get; set; } = "";
        /// <summary> Schema-0074 (simpleType(String-(Max))): Notas de la Factura </summary> 
        public string Notas9 { get; set; } = "";
        /// <summary> Schema-0076 (simpleType(String-(Max))): Notas de la Factura </summary> 
        public string Notas10 { get; set; } = "";

        public string RespuestaError { get; set; } = "";

        public string FELSucursal { get; set; } = "";

        public string NumeroRef { get; set; } = "";

        public string Moneda { get; set; } = "";

        /// <summary> Código del País al que pertenece la Factura </summary> 
        public string Pais { get; set; } = "";

        /// <summary> Las 10 Notas concatenadas </summary> 
        public string NotasCompleta
        {
            get
            {
                // The ten notes are joined with single spaces, and tabs and line breaks become
                // spaces, so the result stays on one line. Outer spaces left by empty notes are
                // trimmed, but empty notes in the middle still leave double spaces. A null note is
                // joined as empty text.
                return Regex.Replace(this.Notas1 + @" " + this.Notas2 + @" " + this.Notas3 + @" " + this.Notas4 + @" " + this.Notas5 + @" " + this.Notas6 + @" " + this.Notas7 + @" " + this.Notas8 + @" " + this.Notas9 + @" " + this.Notas10, @"\t|\n|\r", @" ").Trim();
            }
        }

        public List<string> NotasCompletaLista
        {
            get
            {
                // Keeps the notes in order and drops only empty ones, so a note made of spaces
                // stays. A null note would throw here.
                return (new List<string>() { Notas1, Notas2, Notas3, Notas4, Notas5, Notas6, Notas7, Notas8, Notas9, Notas10 }).Where(r => r.Length > 0).ToList();
            }
        }

        public string ProveedorRespuesta { get; set; } = "";

        public string HaciendaRespuesta { get; set; } = "";

        /// <summary> El Factor de Monedas Cuando existe una factura en moneda extranjera o que opera con dos monedas valor </summary> 
        public decimal Factor { get; set; } = 1;

        /// <summary> Shema-0075: Si es True es una retransmisión Combro Argentina de factura del sistema en caso de error </summary> 
        public bool ReEnvio { get; set; } = false;

        /// <summary> Shema-0034 (DAte or DateTime): Fecha de Vencimiento de la Factura, se utilizará para colocar la Fecha de Vencimiento en la impresión (FALTANDO) </summary> 
        public DateTime FechaV { get; set; } = DateTime.Now;
        /// <summary> Shema-0112: Número de orden de venta (FALTANDO) (Unificado con Saint 5.0) </summary> 
        public string OrdenC { get; set; } = "";
        /// <summary> Shema-0079: Valor indicador (1/0), para saber que la factura debia ser contabilizada por el metodo de Punto de Venta, quedaba en desuso </summary> 
        public Int16 EsPuntoVentas { get; set; } = 0;
        /// <summary> Shema-0116: Indicados si el voucher de la factura se debe imprimir en el cierre del POS </summary> 
        public string ImprimirMerchant { get; set; }
        /// <summary> Shema-0047: Campo que se usó para pasar información Adicional que necesita el Mikrotik (FALTANDO) </summary> 
        public string InfoAdd { get; set; } = "";

        /// <summary> Los días de crédito de la Factura </summary> 
        public int Dias
        {
            get
            {
                // Credit days are 0 when either date is unset, or when the due date is not after
                // the issue date, so the result is never negative.
                if (FechaV == default(DateTime) || FechaE == default(DateTime) || FechaV <= FechaE) return 0;
                // Only calendar days count, because the time of day is dropped. An issue date of
                // 10th at 23:00 and a due date of 12th at 01:00 give 2.
                return (FechaV.Date - FechaE.Date).Days;
            }
        }

        /// <summary>
        /// Looks up a value in InfoAdd, which is read as "key:value" pairs separated by ';'. Keys
        /// are compared trimmed and ignoring case, and each pair splits only at its first ':' so
        /// the value may hold more colons. Returns the first match, or an empty string when no pair
        /// matches or a part has no ':'. With InfoAdd "Ruta: 5 ; Hora:10:30", key "hora" gives
        /// "10:30". InfoAdd must not be null.
        /// </summary>
        public string getValueInfoAdd(string sClave) => InfoAdd.Split(';').Select(s => s.Split(new char[] { ':' }, 2)).FirstOrDefault(s => s.Length == 2 && s[0].Trim().Equals(sClave, StringComparison.OrdinalIgnoreCase))?[1].Trim() ?? string.Empty;

        /// <summary>
        /// Builds the pair of factors for the given operator. "*" keeps Factor on the main side,
        /// and "/" puts its inverse on the other side. Any other operator, null included, gives 1
        /// and 1.
        /// </summary>
        public cFactor getFactor(string sOperardor)
        {
            switch (sOperardor)
            {
                case ("*"):
                    return new cFactor() { Factor=this.Factor, FactorOtraM=1};
                case ("/"):
                    // A zero Factor falls back to 1, so the division cannot throw. For example,
                    // Factor 36.5 gives FactorOtraM of about 0.0274.
                    return new cFactor() { Factor = 1, FactorOtraM = Factor == 0 ? 1 : 1 / Factor };
                default:
                    return new cFactor() { Factor = 1,FactorOtraM=1 };
            }
        }

        #endregion FIN Propiedades de Cabecera de la Factura
        
        
        #region  === Relaciones anidadas que reúne todas las partes de la factura ===
        /// <summary> Toda la infomación de la factura que Referencia </summary>
        public cReferencia oReferencia { get; set; }
        /// <summary> Colección de los Renglones de la Factura </summary>
        public List<cItemTrans> lItemsTrans { get; set; }
        /// <summary> Colección de los Pagos de la Factura </summary>
        public List<cPay> lPays { get; set; }
        /// <summary>
        /// Builds a fresh list on every read: first the cash, cheque, advance and credit totals as
        /// synthetic payments with negative numbers -1 to -4, then a copy of every entry in lPays.
        /// Changes to the returned items never reach lPays.
        /// </summary>
        public List<cPay> lPaysAll{
            get{
                List<cPay> L=new List<cPay>();
                try
                {
                    // Zero or negative totals add no synthetic payment.
                    if (CancelE > 0)
                        L.Add(cPay.ctr("EFECTIVO", -1, "ZEL", this.CancelE));
                    if (CancelC > 0)
                        L.Add(cPay.ctr("CHEQUE", -2, "ZAR", this.CancelC));
                    if (CancelA > 0)
                        L.Add(cPay.ctr("ANTICIPO", -3, "ZCN", this.CancelA));
                    if (Credito > 0)
                        L.Add(cPay.ctr("PENDIENTE CREDITO", -4, "PENDIENTE", this.Credito));

                    // A null or empty lPays adds nothing, so the list may hold only the synthetic
                    // entries, or none at all.
                    if (lPays?.Count > 0)
                    {
                        lPays.ForEach((r) => L.Add(new cPay()
                        {
                            PagoNro = r.PagoNro,
                            PagoCod = r.PagoCod,
                            PagoDescrip = r.PagoDescrip,
                            PagoMonto = r.PagoMonto,
                            IGTF = r.IGTF,
                            Factor = r.Factor,
                            MontoMEx = r.MontoMEx,
                            IntPDescrip = r.IntPDescrip,
                            TipoIns = r.TipoIns,
                            Tipo = cPay.TipoPay.TryGetValue(r.TipoIns, out var v) ? v : "CREDITO"
                        }));
                    }
                }
                catch (Exception ex)
                {
                    // If anything fails while building, the whole result is dropped and an empty
                    // list is returned. A failed build looks the same as a document with no
                    // payments.
                    Console.WriteLine(ex);
                    return new List<cPay>();
                }
                return L;
            }
        }
        /// <summary> Colección de los Seriales de la Factura </summary>
        public List<cItemSerial> lItemsSerials { get; set; }
        /// <summary> Colección de los Impuestos de la Factura </summary>
        public List<cTax> lTAXES { get; set; }
        /// <summary> Colección de los Impuestos de las Lineas de la Factura </summary>
        public List<cTax> lItemsTax { get; set; }
        /// <summary> Información complementaria del Cliente </summary>
        public cClient oClient { get; set; }
        /// <summary> Información Adicional de Costa Rica </summary>
        public cAdicionalesCR oAdicionalesCR { get; set; }
        public cCompanyData oCompanyData { get; set; }
        public List<cRetencion> lRetenciones { get; set; }
        /// <summary> Clase con los datos de la pasarela de pagos </summary>
        public cIntrPagoImpFiscal iPagDesc { get; set; }
        /// <summary> Clase con los correlativos a incrementar para los documentos de las Sucursales </summary>
        public cCorrelativos oCorrelativos { get; set; }
        /// <summary> Lista de Indicadores para la Impresión Fiscal. Por ejemplo: PosPrinter con Despliegue 2 Lineas, ImpFiscal=Azteca, ImportePago=Gras </summary>
        public List<string> lFlags { get; set; }
        #endregion FIN Relaciones anidadas que reúne todas las partes de la factura


    }
}
