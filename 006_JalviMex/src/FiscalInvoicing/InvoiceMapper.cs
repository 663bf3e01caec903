/*
 * Maps fiscal payment and tax records into invoice DTOs. GroupPaymentMeans turns each cPay into a
 * PaymentMeans, picking its code from TipoIns and the description, then removes duplicates and
 * sorts the result. BuildTaxLines turns each cTax into one TaxLine, choosing a tax code and unit
 * code from CodTaxs and switching between percentage fields and per-unit fields. Both methods are
 * static, share no state and return a new list, which is empty when the input list is empty.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using CydeTra;

namespace FiscalInvoicing
{
    internal class InvoiceMapper
    {
        /// <summary>
        /// The validity dates are used only for TipoIns -4 payments, and deduplication can make the
        /// returned list shorter than the input.
        /// </summary>
        public static List<PaymentMeans> GroupPaymentMeans(List<cPay> pCLstPayments, DateTime pCFechaVigInicio, DateTime pCFechaVigFinal)
        {
            List<PaymentMeans> lstPayments = new List<PaymentMeans>();
            foreach (cPay cPay in pCLstPayments)
            {
                if (cPay.TipoIns == 6)
                {
                    // A description holding "Nro" carries its code before the first colon, so
                    // "ABC:Nro 1" yields "ABC"; without a colon the whole description is used.
                    if (cPay.IntPDescrip.Contains("Nro"))
                    {
                        string[] array = cPay.IntPDescrip.Split(':');
                        lstPayments.Add(PaymentMeans.Create(array[0]));
                        continue;
                    }

                    lstPayments.Add(PaymentMeans.Create("31"));
                }
                else if (cPay.TipoIns == -4)
                {
                    lstPayments.Add(PaymentMeans.Create(pCFechaVigInicio, pCFechaVigFinal));
                }
                else
                {
                    lstPayments.Add(PaymentMeans.Create(cPay.TipoIns));
                }
            }

            // Keeps the first item of each (ID, PaymentMeansCode) pair in input order, then sorts
            // the survivors by PaymentMeansCode.
            return (from c in (from c in lstPayments
                               group c by new { c.ID, c.PaymentMeansCode }).Select(g => g.First())
                    orderby c.PaymentMeansCode
                    select c).ToList();
        }

        public static List<TaxLine> BuildTaxLines(List<cTax> pLstTaxesTmp)
        {
            List<TaxLine> list = new List<TaxLine>();
            foreach (cTax tax in pLstTaxesTmp)
            {
                decimal? taxable_amount = new decimal?(tax.TGravable);
                decimal? tax_amount = new decimal?(tax.Monto);
                decimal? percent = new decimal?(tax.MtoTax);
                // These defaults apply when CodTaxs matches none of the branches below: code "01",
                // the percentage fields filled and no unit measure code.
                string taxCode = "01";
                decimal? per_unit_amount = null;
                decimal? base_unit_measure = null;
                string unitMeasureCode = null;
                string codTaxs = tax.CodTaxs;
                // The first matching branch wins, so the ADV prefix test at the end only sees
                // codes that no exact comparison took.
                if (codTaxs == "ICUI" || codTaxs == StringPool.ReadString(60807) || codTaxs == StringPool.ReadString(60814))
                {
                    taxCode = "ICUI";
                    unitMeasureCode = "94";
                }
                else if (codTaxs == StringPool.ReadString(60819) || codTaxs == StringPool.ReadString(60824))
                {
                    taxCode = StringPool.ReadString(60819);
                }
                else if (codTaxs == "FTK" || codTaxs == StringPool.ReadString(60831))
                {
                    taxCode = "FTK";
                    unitMeasureCode = "4A";
                }
                else if (codTaxs == "IVADP" || codTaxs == StringPool.ReadString(60847))
                {
                    taxCode = "IVADP";
                    taxable_amount = null;
                    percent = null;
                    per_unit_amount = new decimal?(tax.MtoTasa);
                    // The base unit count is recovered from the total and the per-unit rate,
                    // scaled by 100: Monto 500 and MtoTasa 50 give 1000.
                    base_unit_measure = new decimal?(tax.Monto * 100m / tax.MtoTasa);
                }
                else if (codTaxs == StringPool.ReadString(60856) || codTaxs == StringPool.ReadString(60861))
                {
                    taxCode = StringPool.ReadString(60856);
                }
                else if (tax.CodTaxs.StartsWith("ADV"))
                {
                    taxCode = "ADV";
                    unitMeasureCode = "94";
                }

                // Non-percentage taxes switch to per-unit form, replacing the values set above for
                // every code except IVADP; MtoTax then acts as the amount per unit.
                if (tax.EsPorct == 0 && taxCode != "IVADP")
                {
                    taxable_amount = null;
                    percent = null;
                    tax_amount = new decimal?(tax.Monto);
                    // Monto 300 with MtoTax 50 gives 6 units; MtoTax 0 yields 0 instead of
                    // dividing by zero.
                    base_unit_measure = new decimal?(tax.MtoTax != 0m ? tax.Monto / tax.MtoTax : 0m);
                    per_unit_amount = new decimal?(tax.MtoTax);
                }

                list.Add(new TaxLine
                {
                    tax_code = taxCode,
                    tax_amount = tax_amount,
                    taxable_amount = taxable_amount,
                    percent = percent,
                    per_unit_amount = per_unit_amount,
                    base_unit_measure = base_unit_measure,
                    unit_measure_code = unitMeasureCode
                });
            }

            return list;
        }
    }
}
