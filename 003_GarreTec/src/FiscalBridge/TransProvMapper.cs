/*
 * Maps the ERP transaction held by the fiscal object into a provider invoice object.
 * BuildTransProv reads the credentials, the transaction, its client and the configuration, and
 * derives the document type, emails, tax rates and two sets of totals, USD and VES, from
 * InvoiceTaxTotals computed with the configured FactorOper. It then calls BuildDetails, which
 * turns each transaction item into a detail record. The credentials sit in a static field that
 * every BuildTransProv call overwrites, so all callers share it.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using CydeTra;
using CydeTra.Extensiones;

namespace FiscalBridge
{
    class TransProvMapper
    {
        /// <summary>
        /// Assigned at the start of each BuildTransProv call and read from there for the rest of
        /// that call.
        /// </summary>
        static ProviderCredentials credentials;
        public static GarreTec.Solrilin.cTransProv BuildTransProv(cCydeTra fiscal, GarreTec.Solrilin.cUser user)
        {
            credentials = ProviderCredentials.FromConfig(fiscal);
            cTransERP trans = fiscal.oTransERP;
            cConfig conf = fiscal.oConfig;
            cClient proveedor = trans.oClient;

            // The series name defaults to "A" when none is configured. If no user series has that
            // name, serieStrongId ends up null rather than throwing.
            string serieName = (!string.IsNullOrEmpty(credentials.StrongIdName)) ? credentials.StrongIdName : "A";
            String serieStrongId = user.series.Where(series => series.name == serieName)?.FirstOrDefault()?.strongId;

            // Any TipoFac other than the three listed cases keeps "00".
            string DocumentType = "00";
            switch (trans.TipoFac)
            { // Factura = "01", NotaDebito = "02", NotaCredito = "03" }
                case "FAC":
                    DocumentType = "01";
                    break;
                case "02":
                    DocumentType = "02";
                    break;
                case "DEV":
                    DocumentType = "03";
                    break;
            }

            // Only documents whose TipoFac is not "FAC" carry the referenced number NumeroR. A
            // "FAC" document, or an empty NumeroR, gives an empty string.
            string AfectedDocumentNumber = (trans.TipoFac != "FAC" && trans.NumeroR.Length > 0) ? trans.NumeroR : "";


            string FactorOper = credentials.FactorOper;
            // In test mode, or when the client has no email, the message goes to the configured
            // address and that address is also copied. Otherwise it goes to the client's first
            // email with no copy.
            string EmailTo = (conf.oFactElec.Testeo || proveedor.lEmail.Count == 0) ? credentials.correo : proveedor.lEmail[0];
            string EmailCc = (conf.oFactElec.Testeo || proveedor.lEmail.Count == 0) ? credentials.correo : null;

            InvoiceTaxTotals Totals = InvoiceTaxTotals.FromTransaction(trans, FactorOper);

            // Each rate is the MtoTax of the first transaction tax with TipoIVA 1, 2 or 3. If the
            // tax list is null or has no match, the matching credential amount is used instead.
            decimal TaxPercent = trans.lTAXES?.Where(tax => tax.TipoIVA == 1)?.FirstOrDefault()?.MtoTax ?? credentials.MontoImpG;
            decimal TaxPercentReduced = trans.lTAXES?.Where(tax => tax.TipoIVA == 2)?.FirstOrDefault()?.MtoTax ?? credentials.MontoImpR;
            decimal TaxPercentAdditional = trans.lTAXES?.Where(tax => tax.TipoIVA == 3)?.FirstOrDefault()?.MtoTax ?? credentials.MontoImpA;
            decimal AmountTotal = trans.TExento + trans.TGravable + trans.MontoImp;


            // Counts whole calendar days, ignoring time of day. For example, issued on the 1st and
            // due on the 31st gives 30.
            int dias = (trans.FechaV.Date - trans.FechaE.Date).Days;
            var Extra = new GarreTec.Solrilin.cExtra
            {
                DueDate = trans.FechaV,
                QuantityDays = dias.ToString(),
                ExchangeRateDate = trans.FechaE
            };

            // Number is long.Parse of stSoloNumero applied to NumeroD, and it throws if that
            // result is not numeric. Phone is cut to 20 characters. PaymentType is "CO" whenever
            // Credito is above zero. The USD Total is GrandTotal minus IGTF, so a 103.00 grand
            // total with 3.00 IGTF sends 100.00.
            var TransProv = new GarreTec.Solrilin.cTransProv
            {
                SerieStrongId = serieStrongId,
                Sucursal = credentials.Sucursal,
                SucursalAddress = credentials.SucursalAddress,
                DocumentType = DocumentType,
                TemplateName = credentials.TemplateName,
                Number = long.Parse(trans.NumeroD.stSoloNumero()),
                EmissionDateAndTime = trans.FechaE,
                Name = proveedor.Descrip,
                FiscalRegistry = proveedor.ID3,
                Address = proveedor.DirecCompleta,
                Phone = (proveedor.Telef.Length > 20) ? proveedor.Telef.Substring(0, 20) : proveedor.Telef,
                EmailTo = EmailTo,
                EmailCc = EmailCc,
                PaymentType = (trans.Credito > 0) ? "CO" : "CA", // CA:Caja Recibo; CO:Credito
                Currency = "USD", // USD=Dolares; VES=Bolívares
                PreviousBalance = 0,
                Discount = 0,

                ExemptAmount = Totals.TExentoUSD,
                TaxBase = Totals.TGravableAUSD,
                TaxAmount = Totals.ImpuestoAUSD,
                TaxPercent = TaxPercent,
                TaxPercentReduced = TaxPercentReduced,
                TaxBaseReduced = Totals.TGravableBUSD,
                TaxAmountReduced = Totals.ImpuestoBUSD,
                Total = Totals.MtoTotalUSD - Totals.ImpuestoIGTFUSD,
                IGTFBaseAmount = Totals.TGravableIGTFUSD,
                IGTFAmount = Totals.ImpuestoIGTFUSD,
                IGTFPercentage = 3.00M,
                GrandTotal = Totals.MtoTotalUSD,
                AmountLetters = Totals.MtoTotalUSD.stMontoLetra(),
                ConversionCurrency = "VES", // Bolivares
                PreviousBalanceVES = 0,
                DiscountVES = 0,
                ExemptAmountVES = Totals.TExento,
                TaxBaseVES = Totals.TGravableA,
                TaxAmountVES = Totals.ImpuestoA,
                TaxPercentVES = TaxPercent,
                TaxPercentReducedVES = TaxPercentReduced,
                TaxBaseReducedVES = Totals.TGravableB,
                TaxAmountReducedVES = Totals.ImpuestoB,
                TotalVES = Totals.MtoTotal - Totals.ImpuestoIGTF,     // Total no incluye el IGTF
                IGTFBaseAmountVES = Totals.TGravableIGTF,
                IGTFAmountVES = Totals.ImpuestoIGTF,
                GrandTotalVES = Totals.MtoTotal,
                AmountLettersVES = Totals.MtoTotal.stMontoLetra(),
                ExchangeRate = trans.Factor,
                SystemReference = "",
                Note1 = trans.NotasCompleta,
                Note2 = "",
                Note3 = "",
                ShippingAddress = "",
                AffectedDocumentNumber = AfectedDocumentNumber,
                Extra = Extra,
                Details = BuildDetails(fiscal)
            };

            return TransProv;
        }

        /// <summary>
        /// Creates one detail per transaction item, in item order. Every detail is marked
        /// non-exempt and uses the item's TotalItem for both Amount and TotalAmount.
        /// </summary>
        public static List<GarreTec.Solrilin.cDetails> BuildDetails(cCydeTra fiscal)
        {
            var Records = new List<GarreTec.Solrilin.cDetails>();
            cTransERP trans = fiscal.oTransERP;
            foreach (cItemTrans item in trans.lItemsTrans)
            {
                // Index 9 of the configured credentials is the same entry that BuildTransProv
                // reads as FactorOper.
                string tasaCambio = fiscal.oConfig.oFactElec.Credenciales[9];
                LineTotals itemVES = LineTotals.FromItem(item, fiscal.oTransERP.Factor, tasaCambio);

                GarreTec.Solrilin.cExtra Extra = null;
                // A batch Extra is attached only when the item has a lot number; otherwise it
                // stays null.
                if (item.NroLote.Length > 0)
                    Extra = new GarreTec.Solrilin.cExtra
                    {
                        Batch = item.NroLote
                    };

                var Records1 = new GarreTec.Solrilin.cDetails
                {
                    OperationCode = item.CodItem,
                    Description = item.DescripCompleta,
                    Quantity = item.Cantidad,
                    UnitPrice = item.Precio,
                    Amount = item.TotalItem,
                    TaxAmount = item.MontoImp,
                    TaxPercent = item.MtoTax,
                    IsExempt = 0,
                    TotalAmount = item.TotalItem,
                    Extra = Extra
                };
                Records.Add(Records1);
            }
            return Records;
        }
    }
}
