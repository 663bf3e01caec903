/*
 * Holds one document's data as settable properties with no logic of its own: a header group of
 * identification, party, amount and note fields, and a body list of detail entries. Most amounts
 * appear twice, once plainly and once with the VES suffix, next to an ExchangeRate. Nothing here
 * derives one group from the other or checks that totals agree, so whoever fills an instance must
 * keep them consistent.
 */
using System;
using System.Collections.Generic;

namespace GarreTec.Solrilin
{
    public class cTransProv
    {
        /// <summary>
        /// The empty constructor leaves every string, Extra and Details null, every number zero and
        /// EmissionDateAndTime at DateTime.MinValue, so callers must assign Details before adding
        /// entries to it.
        /// </summary>
        public cTransProv()
        {
        }

        #region HEAD

        public string SerieStrongId { get; set; }

        public string Sucursal
        {
            get;

            set;
        }

        public string SucursalAddress
        {
            get;

            set;
        }

        public string DocumentType { get; set; }

        public string TemplateName { get; set; }

        /// <summary>
        /// Declared as long, so values above int.MaxValue (2,147,483,647) still fit.
        /// </summary>
        public long Number { get; set; }
        public DateTime EmissionDateAndTime { get; set; }

        public string Name { get; set; }

        public string FiscalRegistry { get; set; }

        public string Address { get; set; }

        public string Phone { get; set; }

        public string EmailTo { get; set; }

        public string EmailCc { get; set; }

        public string PaymentType { get; set; }

        public string Currency { get; set; }

        /// <summary>
        /// Amounts use decimal, which keeps base-10 values exact, so 0.1m + 0.2m is exactly 0.3m
        /// with no rounding drift.
        /// </summary>
        public decimal PreviousBalance { get; set; }

        public decimal Discount { get; set; }

        public decimal ExemptAmount { get; set; }

        public decimal TaxBase { get; set; }

        public decimal TaxAmount { get; set; }

        public decimal TaxPercent { get; set; }

        public decimal TaxPercentReduced { get; set; }

        public decimal TaxBaseReduced { get; set; }

        public decimal TaxAmountReduced { get; set; }

        public decimal Total { get; set; }

        public decimal IGTFBaseAmount { get; set; }

        public decimal IGTFAmount { get; set; }

        public decimal IGTFPercentage { get; set; }

        public decimal GrandTotal { get; set; }

        public string AmountLetters { get; set; }

        public string ConversionCurrency { get; set; }

        public decimal PreviousBalanceVES { get; set; }

        public decimal DiscountVES { get; set; }

        public decimal ExemptAmountVES { get; set; }

        public decimal TaxBaseVES { get; set; }

        public decimal TaxAmountVES { get; set; }

        public decimal TaxPercentVES { get; set; }

        public decimal TaxPercentReducedVES { get; set; }

        public decimal TaxBaseReducedVES { get; set; }

        public decimal TaxAmountReducedVES { get; set; }

        public decimal TotalVES { get; set; }

        public decimal IGTFBaseAmountVES { get; set; }

        public decimal IGTFAmountVES { get; set; }

        public decimal GrandTotalVES { get; set; }

        public string AmountLettersVES { get; set; }

        public decimal ExchangeRate { get; set; }

        public string SystemReference { get; set; }

        public string Note1 { get; set; }

        public string Note2 { get; set; }

        public string Note3 { get; set; }

        public string ShippingAddress { get; set; }

        public string AffectedDocumentNumber { get; set; }

        public cExtra Extra { get; set; }
        #endregion
        #region BODY
        /// <summary>
        /// The body part of the document; nothing here rejects an empty list or duplicate entries.
        /// </summary>
        public List<cDetails> Details { get; set; }

        #endregion

    }
}
