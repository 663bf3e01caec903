/*
 * Turns the ERP transaction held by a cCydeTra into one cTransProv document. BuildInvoice is the
 * single public entry point: it calls each private builder once and assembles their results into
 * the document. Lines, customer, payments, totals, discounts and taxes all read from
 * totalApp.oTransERP, and tax and payment grouping go through InvoiceMapper. When TipoFac is
 * 61041, the document also gets either an invoice period or a billing reference. Which one it gets
 * depends on whether the referenced document has a HaciendaRespuesta.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using CydeTra;
using JalviMex.Propio;

namespace FiscalInvoicing
{
	internal class InvoiceMapper2
	{
		/// <summary>
		/// Builds the lines before the initializer so the same list can go to invoice_lines or
		/// credit_note_lines. If TipoFac is neither 61085 nor 61041, both line lists stay null.
		/// </summary>
		public static cTransProv BuildInvoice(cCydeTra totalApp)
		{
			cTransERP oTransERP = totalApp.oTransERP;
            List<string> Credenciales = totalApp.oConfig.oFactElec.Credenciales;
            List<cLine> lItems = BuildLines(totalApp);
            // Credenciales[3] gives the establishment city code, and 61030 is used when that entry
            // is empty. Credenciales[2] supplies the resolution number below.
            string CiudadBE = totalApp.oConfig.oFactElec.Credenciales[3].Length > 0 ? totalApp.oConfig.oFactElec.Credenciales[3] : "61030";
            // The number is NumeroD with every occurrence of the prefix removed, so NumeroD
            // "AB123" with prefix "AB" becomes "123". The prefix is sent separately. sendmail is
            // true only when the client email contains '@'.
            cTransProv cTransProv = new cTransProv()
            {
                number = oTransERP.NumeroD.Replace(oTransERP.oCorrelativos.ValueStr, ""),
                type_document_id = oTransERP.TipoFac == "61041" ? 4 : 1,
                date = DateTime.Now.ToString("yyyy-MM-dd"),
                time = DateTime.Now.ToString("HH:mm:ss"),
                resolution_number = Credenciales[2],
                sendmail = oTransERP.oClient.Email.Contains("@"),
                prefix = oTransERP.oCorrelativos.ValueStr,
                notes = oTransERP.NotasCompleta,
                establishment_municipality = CodeTables.CodeMapHuge.GetHugeCode(CiudadBE),
                customer = BuildCustomer(totalApp),
                email_cc_list = BuildEmailCcList(totalApp),
                payment_form = BuildPaymentForms(oTransERP),
                legal_monetary_totals = BuildLegalMonetaryTotals(totalApp),
                allowance_charges = BuildAllowanceCharges(totalApp),
                tax_totals = BuildTaxTotals(totalApp),
                invoice_lines = oTransERP.TipoFac == "61085" ? lItems : null,
                credit_note_lines = oTransERP.TipoFac == "61041" ? lItems : null,
            };
            // For 61041, a missing HaciendaRespuesta on the reference selects the period form with
            // operation 25. Otherwise the document carries a billing reference with operation 2
            // and discrepancy code 1.
            if (oTransERP.TipoFac == "61041")
            {
                if (oTransERP?.oReferencia?.HaciendaRespuesta == null)
                {
                    // The period spans the current calendar month: the first day through the first
                    // of next month minus one day. In a 30-day month, the end date is day 30.
                    cTransProv.invoice_period = new cInvoicePeriod()
                    {
                        start_date = DateTime.Now.ToString("yyyy-MM-01"),
                        end_date = (new DateTime(DateTime.Now.Year, DateTime.Now.Month, 1).AddMonths(1).AddDays(-1)).ToString("yyyy-MM-dd"),
                    };
                    cTransProv.type_operation_id = "25";
                }
                else
                {
                    // BuildBillingReference tests ProveedorRespuesta, not HaciendaRespuesta, so it
                    // may still return null here.
                    cTransProv.billing_reference = BuildBillingReference(totalApp);
                    cTransProv.type_operation_id = "2";
                    cTransProv.discrepancyresponsecode = 1;
                    cTransProv.discrepancyresponsedescription = "Devolución parcial de bienes y/o no aceptación parcial de servicios";
                }
            }

            return cTransProv;
        }

        /// <summary>
        /// Returns a one-item list holding the client email when the email is non-empty. An empty
        /// email yields null instead of an empty list.
        /// </summary>
        private static List<cEmailCcList> BuildEmailCcList(cCydeTra totalApp)
		{
			cTransERP oTransERP = totalApp.oTransERP;
			bool flag = oTransERP.oClient.Email.Length > 0;
			List<cEmailCcList> result;
			if (flag)
			{
				result = new List<cEmailCcList>
				{
					new cEmailCcList
					{
						email = oTransERP.oClient.Email
					}
				};
				return result;
			}
			result = null;
			return result;
		}

		/// <summary>
		/// Maps the client and its oInfoCol onto the customer. Identification type, liability,
		/// municipality and regime each go through a CodeTables lookup. type_organization_id is 1
		/// only for identification type 60502 and 2 for anything else.
		/// </summary>
		private static cCustomer BuildCustomer(cCydeTra totalApp)
		{
			cTransERP oTransERP = totalApp.oTransERP;
            cClient oClient = oTransERP.oClient;
            cClientInfoCol oInfoCol = oClient.oInfoCol;
            // Pads the city code to five digits before lookup, so 5001 becomes "05001".
            string text = oTransERP.oClient.CiudadCod.ToString().PadLeft(5, '0');

            long cedulaJur;
			// An ID3 that does not parse as a long becomes 0. A negative DigitoVerificador
			// produces a null dv rather than a number.
			return new cCustomer
			{
				identification_number = (long.TryParse(oClient.ID3, out cedulaJur) ? cedulaJur : 0L),
				dv = oInfoCol.DigitoVerificador >= 0 ? new int?(oInfoCol.DigitoVerificador) : null,
				name = oClient.Descrip,
				phone = oTransERP.oClient.Telef,
				address = oTransERP.oClient.DirecCompleta,
				email = oTransERP.oClient.Email,
				merchant_registration = "0000000-00",
				type_document_identification_id = CodeTables.CodeMapMedium.GetMediumCode(oInfoCol.TipoIdentificacion),
                type_organization_id = oInfoCol.TipoIdentificacion == "60502" ? 1 : 2,
                type_liability_id = CodeTables.CodeMapSmall.GetSmallCode(oInfoCol.ResponsabilidadesFiscales),
				municipality_id = CodeTables.CodeMapHuge.GetHugeCode(text),
				type_regime_id = CodeTables.CodeMapTiny.GetTinyCode(oInfoCol.RegimenFiscal)
			};
		}

		/// <summary>
		/// Groups all payments between the emission and due dates via
		/// InvoiceMapper.GroupPaymentMeans, then emits one payment form per group.
		/// </summary>
		private static List<cPaymentForm> BuildPaymentForms(cTransERP transERP)
		{
			return (from payment in InvoiceMapper.GroupPaymentMeans(transERP.lPaysAll, transERP.FechaE, transERP.FechaV)
			select new cPaymentForm
			{
				// A PaymentMeansCode that is not an integer falls back to method 1. A null due
				// date stays null, and quoting the hyphens in the format keeps them literal.
				payment_form_id = CodeTables.CodeMapXL.GetXLCode(payment.ID),
				payment_method_id = (int.TryParse(payment.PaymentMeansCode, out int num) ? num : 1),
                payment_due_date = payment.PaymentDueDate != null? payment.PaymentDueDate.Value.ToString("yyyy'-'MM'-'dd"):null,
                duration_measure = payment.DurationMeasure.ToString()
			}).ToList<cPaymentForm>();
		}

		/// <summary>
		/// tax_inclusive_amount and payable_amount both take MtoTotal, and allowance_total_amount
		/// repeats the document discount.
		/// </summary>
		private static cLegalMonetaryTotals BuildLegalMonetaryTotals(cCydeTra totalApp)
		{
			cTransERP oTransERP = totalApp.oTransERP;
			return new cLegalMonetaryTotals
			{
				line_extension_amount = oTransERP.Monto,
				tax_exclusive_amount = oTransERP.TGravable,
				tax_inclusive_amount = oTransERP.MtoTotal,
				allowance_total_amount = oTransERP.Descuentos,
				payable_amount = oTransERP.MtoTotal

            };
		}

		/// <summary>
		/// Emits one document-level discount against Monto only when Descuentos is strictly
		/// positive. Zero or a negative value returns null.
		/// </summary>
		private static List<cAllowanceCharge> BuildAllowanceCharges(cCydeTra totalApp)
		{
			cTransERP oTransERP = totalApp.oTransERP;

			bool flag2 = oTransERP.Descuentos > 0;

            if (flag2)
            {
                List<cAllowanceCharge> result = new List<cAllowanceCharge>
                {
                    new cAllowanceCharge
                    {
                        discount_id = 1,
                        charge_indicator = false,
                        allowance_charge_reason = "Descuentos Rebajas Y Bonificaciones",
                        amount = oTransERP.Descuentos,
                        base_amount = oTransERP.Monto
                    }
                };
                return result;
            } else
            {
                return null;
            }
		}

		/// <summary>
		/// Converts grouped document taxes to tax totals. A unit_measure_code that is not an
		/// integer gives a null unit_measure_id.
		/// </summary>
		private static List<cTaxTotal> BuildTaxTotals(cCydeTra totalApp)
		{
			List<TaxLine> list = InvoiceMapper.BuildTaxLines(totalApp.oTransERP.lTAXES);
			return list.Select(delegate (TaxLine tax)
			{
				return new cTaxTotal
				{
					TaxId = CodeTables.CodeMapLarge.GetLargeCode(tax.tax_code),
					tax_amount = tax.tax_amount,
					taxable_amount = tax.taxable_amount,
					percent = tax.percent,
					per_unit_amount = tax.per_unit_amount,
					unit_measure_id = int.TryParse(tax.unit_measure_code, out int num) ? new int?(num) : null,
					base_unit_measure = tax.base_unit_measure
				};
			}).ToList<cTaxTotal>();
		}

		/// <summary>
		/// Emits one line per ERP item in order. Unit measure 70, item identification type 4 and
		/// base quantity 1 are fixed for every line.
		/// </summary>
		private static List<cLine> BuildLines(cCydeTra totalApp)
		{
			List<cLine> list = new List<cLine>();
			foreach (cItemTrans citemTrans in totalApp.oTransERP.lItemsTrans)
			{
				cLine clinea = new cLine
				{
					unit_measure_id = 70,
					invoiced_quantity = citemTrans.Cantidad,
					line_extension_amount = citemTrans.TotalItem,
					free_of_charge_indicator = false,
					tax_totals = null,
					description = citemTrans.DescripCompleta,
					notes = null,
					Code = citemTrans.CodItem,
					type_item_identification_id = 4,
					price_amount = citemTrans.Precio,
					base_quantity = 1
				};
				// The discount is taken as an absolute value, so a Descuento of -5 and one of 5
				// both produce an amount of 5. A zero discount leaves allowance_charges unset.
				bool flag = Math.Abs(citemTrans.Descuento) > 0;
				if (flag)
				{
					clinea.allowance_charges = new List<cAllowanceCharge>
					{
						new cAllowanceCharge
						{
							charge_indicator = false,
							amount = Math.Abs(citemTrans.Descuento),
							base_amount = citemTrans.PriceO,
							allowance_charge_reason = "Descuentos Rebajas Y Bonificaciones"
						}
					};
				}
				// Collects the taxes belonging to this item from the document's lItemsTax and
				// groups them. tax_totals stays null when the item has no taxes.
				List<cTax> taxes = citemTrans.getTaxes(totalApp.oTransERP.lItemsTax);
				List<TaxLine> list2 = InvoiceMapper.BuildTaxLines(taxes);
				bool flag2 = taxes.Count > 0;
				if (flag2)
				{
					clinea.tax_totals = (from tax in list2
					select new cTaxTotal
					{
						TaxId = CodeTables.CodeMapLarge.GetLargeCode(tax.tax_code),
						tax_amount = tax.tax_amount,
						taxable_amount = tax.taxable_amount,
						percent = tax.percent,
						per_unit_amount = tax.per_unit_amount,
						unit_measure_id = int.TryParse(tax.unit_measure_code, out int num) ? new int?(num) : null,
						base_unit_measure = tax.base_unit_measure
					}).ToList<cTaxTotal>();
				}
				list.Add(clinea);
			}
			return list;
		}

		/// <summary>
		/// Returns a reference to the referenced document's number, HaciendaRespuesta and date. The
		/// reference is only built for TipoFac 61041 with a non-empty ProveedorRespuesta, and null
		/// is returned otherwise.
		/// </summary>
		private static cBillingReference BuildBillingReference(cCydeTra totalApp)
		{
			cTransERP oTransERP = totalApp.oTransERP;
			bool flag = oTransERP.TipoFac == "61041" && oTransERP?.oReferencia?.ProveedorRespuesta?.Length > 0 ;
			cBillingReference result;
			if (flag)
			{
				result = new cBillingReference
				{
					number = oTransERP?.oReferencia?.NumeroD,
					Uuid = oTransERP?.oReferencia?.HaciendaRespuesta,
					issue_date = oTransERP?.oReferencia?.Fecha.ToString("yyyy-MM-dd")
				};
			}
			else
			{
				result = null;
			}
			return result;
		}
	}
}
