/*
 * Turns one ERP sales transaction into an Invoice object for Colombian electronic invoicing, with
 * peso amounts and a CO country code. BuildInvoice is the public entry point: it reads the
 * transaction and configuration held by the application object, fills the header fields, then
 * calls each private builder once. Each builder reads only the transaction and returns a new part,
 * so they share no state and their call order does not change the result. For transactions of type
 * NDE, BuildInvoice then reshapes the finished invoice into a credit note, or into a debit note
 * when the notes field says "Ajust", by moving lines and totals into other fields.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using System.Diagnostics;
using CydeTra;
using CydeTra.Extensiones;
using JalviMex.eMision;

namespace FiscalInvoicing
{
    /// <summary>
    /// Holds no fields; all the work is in static methods, so an instance carries nothing.
    /// </summary>
    internal class InvoiceBuilder
    {
        public InvoiceBuilder()
        {
        }

        /// <summary>
        /// Copies client identity, contact and fiscal codes from the transaction and its client
        /// record into a new Customer.
        /// </summary>
        private static Customer BuildCustomer(cTransERP transaction)
        {
            Customer customer = new Customer();
            // Any failure while reading client data is printed and then passed on to the caller.
            try
            {
                // Typed null so the conditional below can pick between no digit and the stored
                // digit; a stored value of -1 means no verification digit.
                int? noDigit = null;
                // Keeps at most the first 12 characters of the ID and strips Latin letters from
                // them, e.g. "AB123" becomes "123"; other characters such as hyphens stay.
                customer.identification_number = Regex.Replace(transaction.oClient.ID3.stLeft(12), "[a-zA-Z]", "");
                customer.VerificationDigit = transaction.oClient.oInfoCol.DigitoVerificador == -1 ? noDigit : transaction.oClient.oInfoCol.DigitoVerificador;
                customer.Name = transaction.Descrip;
                long phone;
                // Takes at most 10 characters and strips letters before parsing; if what is left
                // is not a plain integer, TryParse fails and phone stays 0, so no exception is
                // raised.
                long.TryParse(Regex.Replace(transaction.Telef.stLeft(10), "[a-zA-Z]", ""), out phone);
                customer.phone = phone;
                // Both address lines are joined with a newline even when the second one is empty.
                customer.address = transaction.Direc1 + "\n" + transaction.Direc2;
                customer.email = transaction.oClient.Email;
                customer.merchant_registration = "0000000-00";
                customer.identification_type_code = transaction.oClient.oInfoCol.TipoIdentificacion;
                customer.language_code = "es";
                // Identification type "31" forces organization type "2"; every other type gets the
                // pooled default value.
                customer.organization_type_code = (transaction.oClient.oInfoCol.TipoIdentificacion == "31") ? "2" : StringPool.ReadString(232);
                customer.country_code = "CO";
                // The client's city code is prefixed with "CO-" to form the municipality code.
                customer.municipality_code = string.Format("CO-{0}", transaction.oClient.CiudadCod);
                customer.regime_type_code = transaction.oClient.oInfoCol.RegimenFiscal;
                customer.tax_code = StringPool.ReadString(60797);
                customer.liability_type_code = transaction.oClient.oInfoCol.ResponsabilidadesFiscales;
            }
            catch (Exception e)
            {
                Debug.Print(e.Message);
                throw;
            }
            return customer;
        }

        /// <summary>
        /// Builds one InvoiceLine per transaction item, attaching that item's taxes, any line
        /// discount and the free-of-charge flags.
        /// </summary>
        private static List<InvoiceLine> BuildInvoiceLines(cTransERP transaction)
        {
            List<InvoiceLine> lines = new List<InvoiceLine>();
            foreach (cItemTrans item in transaction.lItemsTrans)
            {
                InvoiceLine line = new InvoiceLine();
                line.unit_measure_code = item.Unidad;
                line.invoiced_quantity = item.Cantidad;
                line.line_extension_amount = item.TotalItem;
                line.price_amount = item.Precio;
                line.free_of_charge_indicator = false;
                line.description = item.DescripCompleta;
                line.ItemCode = item.CodItem;
                line.base_quantity = item.Cantidad;
                line.item_identification_type_code = "999";
                line.withholding_tax_totals = new List<TaxTotal>();
                line.allowance_charges = new List<AllowanceCharge>();
                // Declared outside the tax loop and overwritten by each tax, so only the current
                // tax's base ends up in its subtotal.
                decimal? taxableAmount = 0;
                // A tax belongs to this line only when both its line number and its item code
                // match the item's.
                List<cTax> lineTaxes = transaction.lItemsTax.Where(tax => tax.NroLinea == item.NroLinea & tax.CodItem == item.CodItem).ToList();
                List<TaxSubtotal> subtotals = new List<TaxSubtotal>();
                foreach (cTax tax in lineTaxes)
                {
                    taxableAmount = tax.TGravable;
                    decimal? taxAmount = tax.Monto;
                    decimal? percent = tax.MtoTax;
                    // A code that matches none of the branches below keeps this default tax code
                    // and gets no unit measure.
                    string taxCode = StringPool.ReadString(60797);
                    decimal? perUnitAmount = null;
                    decimal? baseUnitMeasure = null;
                    string unitMeasureCode = null;
                    TaxSubtotal subtotal;
                    string codTax = tax.CodTaxs;
                    // Several source codes fold into one output code; the branches are tried in
                    // order and the first match wins.
                    if (codTax == StringPool.ReadString(60802) || codTax == StringPool.ReadString(60807) || codTax == StringPool.ReadString(60814))
                    {
                        taxCode = StringPool.ReadString(60802);
                        unitMeasureCode = StringPool.ReadString(60870);
                    }
                    else if (codTax == StringPool.ReadString(60819) || codTax == StringPool.ReadString(60824))
                    {
                        taxCode = StringPool.ReadString(60819);
                    }
                    else if (codTax == "20" || codTax == StringPool.ReadString(60831))
                    {
                        taxCode = "20";
                        unitMeasureCode = StringPool.ReadString(60875);
                    }
                    else if (codTax == "FDS" || codTax == "FSD")
                    {
                        // This tax is per unit: it drops the base and percent and derives the
                        // number of units from amount and rate, e.g. Monto 500 with MtoTasa 50
                        // gives 500 * 100 / 50 = 1000.
                        taxCode = "FDS";
                        taxableAmount = null;
                        percent = null;
                        perUnitAmount = tax.MtoTasa;
                        baseUnitMeasure = tax.Monto * 100 / tax.MtoTasa;
                    }
                    else if (codTax == StringPool.ReadString(60856) || codTax == StringPool.ReadString(60861))
                    {
                        taxCode = StringPool.ReadString(60856);
                    }
                    else if (tax.CodTaxs.Substring(0, 2) == "IC")
                    {
                        taxCode = "IC";
                        unitMeasureCode = StringPool.ReadString(60870);
                    }
                    // A tax that is not a percentage is sent as a fixed amount per unit; the FDS
                    // case is excluded because its unit fields were already set above.
                    if (tax.EsPorct == 0 & taxCode != "FDS")
                    {
                        taxableAmount = null;
                        percent = null;
                        taxAmount = tax.Monto;
                        // MtoTax carries the fixed amount per unit in this case; the base unit
                        // measure is the number of units it was charged on.
                        baseUnitMeasure = tax.MtoTax != 0m ? tax.Monto / tax.MtoTax : 0m;
                        perUnitAmount = tax.MtoTax;
                    }
                    subtotal = new TaxSubtotal();
                    subtotal.tax_code = taxCode;
                    subtotal.tax_amount = taxAmount;
                    subtotal.taxable_amount = taxableAmount;
                    subtotal.percent = percent;
                    subtotal.per_unit_amount = perUnitAmount;
                    subtotal.base_unit_measure = baseUnitMeasure;
                    subtotal.unit_measure_code = unitMeasureCode;
                    subtotals.Add(subtotal);
                }
                // Sorting by tax code makes the order of a line's taxes independent of the order
                // they were stored in.
                line.tax_totals = subtotals.OrderBy(subtotal => subtotal.tax_code).ToList();
                // Math.Abs means a negative discount is still sent as an allowance with a positive
                // amount, the price drop times quantity; a zero discount leaves the empty list set
                // above.
                if (Math.Abs(item.DescuentoPorc) > 0)
                {
                    // Example: list price 100, charged price 80, quantity 3 gives amount |(100 -
                    // 80) * 3| = 60 on a base of 300.
                    List<AllowanceCharge> discounts = new List<AllowanceCharge>()
                    {
                        new AllowanceCharge()
                        {
                            charge_indicator = false,
                            allowance_charge_reason = "ZZ",
                            amount = Math.Abs((item.PriceO - item.Precio) * item.Cantidad),
                            base_amount = item.PriceO * item.Cantidad
                        }
                    };
                    line.allowance_charges = discounts;
                }
                // Runs after the discount step and overrides the price set earlier: a zero-total
                // line is marked free, with a nominal price of 1 and the pooled reference price
                // code.
                if (item.TotalItem == 0)
                {
                    line.reference_price_code = StringPool.ReadString(60797);
                    line.price_amount = 1m;
                    line.free_of_charge_indicator = true;
                }
                lines.Add(line);
            }
            return lines;
        }

        /// <summary>
        /// Builds the document-level tax summary from the transaction's overall tax list, mapping
        /// codes the same way the per-line builder does.
        /// </summary>
        private static List<TaxSubtotal> BuildTaxTotals(cTransERP transaction)
        {
            List<TaxSubtotal> subtotals = new List<TaxSubtotal>();
            foreach (cTax tax in transaction.lTAXES)
            {
                decimal? percent = tax.MtoTax, taxableAmount = tax.TGravable;
                string taxCode = StringPool.ReadString(60797);
                decimal? taxAmount = tax.Monto, perUnitAmount = null, baseUnitMeasure = null;
                string unitMeasureCode = null;
                TaxSubtotal subtotal = new TaxSubtotal();
                string codTax = tax.CodTaxs;
                // Tests the second code group before the first, unlike the per-line builder; the
                // result only differs if a code appears in both groups.
                if (codTax == StringPool.ReadString(60819) || codTax == StringPool.ReadString(60824))
                {
                    taxCode = StringPool.ReadString(60819);
                }
                else if (codTax == StringPool.ReadString(60802) || codTax == StringPool.ReadString(60807) || codTax == StringPool.ReadString(60814))
                {
                    taxCode = StringPool.ReadString(60802);
                    unitMeasureCode = StringPool.ReadString(60870);
                }
                else if (codTax == "20" || codTax == StringPool.ReadString(60831))
                {
                    taxCode = "20";
                    unitMeasureCode = StringPool.ReadString(60875);
                }
                else if (codTax == "FDS" || codTax == "FSD")
                {
                    taxCode = "FDS";
                    taxableAmount = null;
                    percent = null;
                    perUnitAmount = tax.MtoTasa;
                    baseUnitMeasure = tax.Monto * 100 / tax.MtoTasa;
                }
                else if (codTax == StringPool.ReadString(60856) || codTax == StringPool.ReadString(60861))
                {
                    taxCode = StringPool.ReadString(60856);
                }
                else if (tax.CodTaxs.Substring(0, 2) == "IC")
                {
                    taxCode = "IC";
                    unitMeasureCode = StringPool.ReadString(60870);
                }
                // Fixed-amount taxes keep the original tax amount; for Monto 300 and MtoTax 50 the
                // result is 50 per unit on 6 units, and a zero MtoTax gives 0 units instead of a
                // division error.
                if (tax.EsPorct == 0 & taxCode != "FDS")
                {
                    taxableAmount = null;
                    percent = null;
                    perUnitAmount = tax.MtoTax;
                    baseUnitMeasure = tax.MtoTax != 0m ? tax.Monto / tax.MtoTax : 0m;
                }
                subtotal.tax_code = taxCode;
                subtotal.percent = percent;
                subtotal.tax_amount = taxAmount;
                subtotal.taxable_amount = taxableAmount;
                subtotal.per_unit_amount = perUnitAmount;
                subtotal.base_unit_measure = baseUnitMeasure;
                subtotal.unit_measure_code = unitMeasureCode;
                subtotals.Add(subtotal);
            }
            return subtotals.OrderBy(subtotal => subtotal.tax_code).ToList();
        }

        /// <summary>
        /// Collects the withholding taxes: at most one VAT withholding, plus one source withholding
        /// for each retention record.
        /// </summary>
        private static List<TaxTotal> BuildWithholdingTaxTotals(cTransERP transaction)
        {
            List<TaxTotal> withholdings = new List<TaxTotal>();
            // The VAT withholding is always sent at a fixed 15 percent, with the transaction's tax
            // amount as its base.
            if (transaction.RetenIVA > 0)
            {
                TaxTotal vatWithholding = new TaxTotal();
                vatWithholding.tax_amount = transaction.RetenIVA;
                vatWithholding.tax_code = "SL168";
                vatWithholding.percent = 15;
                vatWithholding.taxable_amount = transaction.MontoImp;
                withholdings.Add(vatWithholding);
            }
            // Retention records are only read when CancelI is positive; otherwise no source
            // withholding is sent, whatever the list holds.
            if (transaction.CancelI > 0)
            {
                foreach (cRetencion retention in transaction.lRetenciones)
                {
                    TaxTotal withholding = new TaxTotal();
                    withholding.tax_amount = retention.Monto;
                    withholding.tax_code = "ReteFuente";
                    withholding.percent = retention.Porcentaje;
                    withholding.taxable_amount = retention.BaseReten;
                    withholdings.Add(withholding);
                }
            }
            return withholdings;
        }

        /// <summary>
        /// Copies the document totals; the payable amount is the stored MtoTotal and is not
        /// recalculated from the other fields.
        /// </summary>
        private static MonetaryTotal BuildMonetaryTotals(cTransERP transaction)
        {
            MonetaryTotal totals = new MonetaryTotal();
            totals.line_extension_amount = transaction.Monto;
            totals.tax_exclusive_amount = transaction.TGravable;
            // Adds the discounts back to the taxable base, tax and exempt amount, e.g. 1000 + 190
            // + 0 + 50 = 1240.
            totals.tax_inclusive_amount = transaction.TGravable + transaction.MontoImp + transaction.TExento + transaction.Descuentos;
            totals.allowance_total_amount = transaction.Descuentos;
            totals.charge_total_amount = transaction.Fletes;
            totals.payable_amount = transaction.MtoTotal;
            return totals;
        }

        /// <summary>
        /// Payment records are first grouped by InvoiceMapper using the issue and due dates, and
        /// each group becomes one PaymentInfo entry.
        /// </summary>
        private static List<PaymentInfo> BuildPaymentForms(cTransERP transaction)
        {
            return InvoiceMapper.GroupPaymentMeans(transaction.lPaysAll, transaction.FechaE, transaction.FechaV).Select(means => new PaymentInfo()
            {
                payment_form_code = means.ID,
                payment_method_code = means.PaymentMeansCode,
                payment_due_date = means.PaymentDueDate?.ToString("yyyy-MM-dd"),
                duration_measure = means.DurationMeasure
            }).ToList();
        }

        /// <summary>
        /// Adds a global discount and a freight charge only when each is positive, both measured
        /// against the items' total amount.
        /// </summary>
        private static List<AllowanceCharge> BuildAllowanceCharges(cTransERP transaction)
        {
            List<AllowanceCharge> charges = new List<AllowanceCharge>();
            if (transaction.Descuentos > 0)
            {
                AllowanceCharge discount = new AllowanceCharge();
                discount.charge_indicator = false;
                discount.discount_code = StringPool.ReadString(60797);
                discount.allowance_charge_reason = "Descuento";
                discount.amount = transaction.Descuentos;
                discount.base_amount = transaction.MontoItems;
                charges.Add(discount);
            }
            if (transaction.Fletes > 0)
            {
                AllowanceCharge freight = new AllowanceCharge();
                freight.charge_indicator = true;
                freight.allowance_charge_reason = "Flete";
                freight.amount = transaction.Fletes;
                freight.base_amount = transaction.MontoItems;
                charges.Add(freight);
            }
            return charges;
        }

        private static List<Note> BuildNotes(cTransERP transaction)
        {
            // Trimming happens before the filter, so notes that are blank or only whitespace are
            // dropped.
            return transaction.NotasCompletaLista.Select(text => new Note() { text = text.Trim() }).Where(note => !string.IsNullOrEmpty(note.text)).ToList();
        }

        /// <summary>
        /// Returns null when there is no purchase order number, so the invoice then carries no
        /// order reference.
        /// </summary>
        private static DocumentReference BuildOrderReference(cTransERP transaction)
        {
            if (transaction.OrdenC.Length > 0)
                return new DocumentReference() { id = transaction.OrdenC };
            else
                return null;
        }

        /// <summary>
        /// Assembles the full invoice; the NDE block at the end depends on the lines and totals
        /// having already been built.
        /// </summary>
        public static Invoice BuildInvoice(cCydeTra fiscalApp)
        {
            cTransERP transaction = fiscalApp.oTransERP;
            cConfig config = fiscalApp.oConfig;
            Invoice invoice = new Invoice();
            // Send is true only when the client has an email containing a fixed domain and the
            // configured graphic representation type is not "G"; an empty email always gives
            // false.
            invoice.Send = transaction.oClient.Email.Length > 0 ? transaction.oClient.Email.Contains("@empresa.example") && config.oFactElec?.TipoRepresentacionGrafica != "G" : false;
            // Removes the series prefix from the document number before parsing, e.g. "FE1234"
            // with prefix "FE" gives 1234; any character left that is not a digit makes int.Parse
            // throw.
            invoice.number = int.Parse(transaction.NumeroD.Replace(transaction.oCorrelativos.ValueStr, ""));
            invoice.prefix = transaction.oCorrelativos.ValueStr;
            invoice.document_type_code = (transaction.TipoFac == "FAV") ? StringPool.ReadString(60797) : StringPool.ReadString(60653);
            invoice.operation_type_code = "10";
            // The resolution number is read from the second configured credential.
            invoice.resolution_number = config.oFactElec.Credenciales[1];
            invoice.IssueDate = DateTime.Now.ToString("yyyy-MM-dd");
            invoice.IssueTime = DateTime.Now.ToString("HH:mm:ss");
            invoice.currency_type_code = "COP";
            invoice.customer = BuildCustomer(transaction);
            invoice.legal_monetary_totals = BuildMonetaryTotals(transaction);
            invoice.invoice_lines = BuildInvoiceLines(transaction);
            invoice.payment_forms = BuildPaymentForms(transaction);
            invoice.tax_totals = BuildTaxTotals(transaction);
            invoice.withholding_tax_totals = BuildWithholdingTaxTotals(transaction);
            invoice.allowance_charges = BuildAllowanceCharges(transaction);
            invoice.notes = BuildNotes(transaction);
            invoice.order_reference = BuildOrderReference(transaction);
            // An NDE transaction becomes a credit note: its lines move to credit_note_lines and
            // invoice_lines is left empty.
            if (transaction.TipoFac == "NDE")
            {
                invoice.document_type_code = StringPool.ReadString(60653);
                invoice.operation_type_code = "20";
                invoice.credit_note_lines = invoice.invoice_lines;
                invoice.invoice_lines = new List<InvoiceLine>();
                invoice.invoice_period = new cInvoicePeriod()
                {
                    start_date = DateTime.Now.ToString(StringPool.ReadString(61088)),
                    end_date = new DateTime(DateTime.Now.Year, DateTime.Now.Month, 1).AddMonths(1).AddDays(-1).ToString("yyyy-MM-dd")
                };
                // When the transaction references an earlier document with a stored response id,
                // the note points to that document, uses operation code "05" and drops the period.
                if (transaction.oReferencia.HaciendaRespuesta.Length > 0)
                {
                    invoice.operation_type_code = "05";
                    invoice.billing_reference = new BillingReference()
                    {
                        uuid = transaction.oReferencia.HaciendaRespuesta,
                        number = transaction.oReferencia.NumeroD,
                        issue_date = transaction.oReferencia.Fecha.ToString("yyyy-MM-dd")
                    };
                    invoice.invoice_period = null;
                }
                invoice.discrepancy_response = new CorrectionConcept() { correction_concept_code = "1" };
                // "Ajust" turns the note into a debit note; this must run after the credit-note
                // step, because it takes its lines from credit_note_lines and overrides the
                // operation code "05" or "20" set above.
                if (transaction.Notas10 == "Ajust")
                {
                    invoice.document_type_code = StringPool.ReadString(62298);
                    invoice.operation_type_code = "24";
                    invoice.debit_note_lines = invoice.credit_note_lines;
                    invoice.credit_note_lines = new List<InvoiceLine>();
                    // The debit note reports its totals as requested totals and leaves the legal
                    // totals as an empty object.
                    invoice.requested_monetary_totals = invoice.legal_monetary_totals;
                    invoice.legal_monetary_totals = new MonetaryTotal();
                    // The prefix depends on the testing flag: "ND" when it is off and "NS" when it
                    // is on.
                    invoice.prefix = (config.oFactElec.Testeo == false ? "ND" : "NS");
                    invoice.discrepancy_response = new CorrectionConcept() { correction_concept_code = StringPool.ReadString(232) };
                }
            }
            return invoice;
        }
    }
}
