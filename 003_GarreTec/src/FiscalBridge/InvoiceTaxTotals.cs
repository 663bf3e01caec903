using System.Diagnostics;
using System.Linq;
using CydeTra;

namespace FiscalBridge
{
    /// <summary>
    /// Holds each invoice amount twice, once in local currency and once in dollars: exempt amount,
    /// three VAT bases with their taxes, the levy base and levy, and the grand total.
    /// </summary>
    class InvoiceTaxTotals
    {
        /// <summary>
        /// Hiding the backing fields makes the debugger show only the properties.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal monto;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal descuentos;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal tExento;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal tGravableA;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal impuestoA;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal tGravableB;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal impuestoB;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal tGravableC;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal impuestoC;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal tGravableIGTF;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal impuestoIGTF;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal mtoTotal;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal montoUSD;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal descuentosUSD;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal tExentoUSD;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal tGravableAUSD;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal impuestoAUSD;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal tGravableBUSD;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal impuestoBUSD;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal tGravableCUSD;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal impuestoCUSD;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal tGravableIGTFUSD;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal impuestoIGTFUSD;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal mtoTotalUSD;
	
        /// <summary>
        /// Every amount starts at zero until set.
        /// </summary>
        public InvoiceTaxTotals()
        {
        }

        public decimal Monto
        {
            get
            {
                return monto;
            }
            set
            {
                monto = value;
            }
        }

        public decimal Descuentos
        {
            get
            {
                return descuentos;
            }
            set
            {
                descuentos = value;
            }
        }

        public decimal TExento
        {
            get
            {
                return tExento;
            }
            set
            {
                tExento = value;
            }
        }

        public decimal TGravableA
        {
            get
            {
                return tGravableA;
            }
            set
            {
                tGravableA = value;
            }
        }

        public decimal ImpuestoA
        {
            get
            {
                return impuestoA;
            }
            set
            {
                impuestoA = value;
            }
        }

        public decimal TGravableB
        {
            get
            {
                return tGravableB;
            }
            set
            {
                tGravableB = value;
            }
        }

        public decimal ImpuestoB
        {
            get
            {
                return impuestoB;
            }
            set
            {
                impuestoB = value;
            }
        }

        public decimal TGravableC
        {
            get
            {
                return tGravableC;
            }
            set
            {
                tGravableC = value;
            }
        }

        public decimal ImpuestoC
        {
            get
            {
                return impuestoC;
            }
            set
            {
                impuestoC = value;
            }
        }

        public decimal TGravableIGTF
        {
            get
            {
                return tGravableIGTF;
            }
            set
            {
                tGravableIGTF = value;
            }
        }

        public decimal ImpuestoIGTF
        {
            get
            {
                return impuestoIGTF;
            }
            set
            {
                impuestoIGTF = value;
            }
        }

        public decimal MtoTotal
        {
            get
            {
                return mtoTotal;
            }
            set
            {
                mtoTotal = value;
            }
        }

        public decimal MontoUSD
        {
            get
            {
                return montoUSD;
            }
            set
            {
                montoUSD = value;
            }
        }

        public decimal DescuentosUSD
        {
            get
            {
                return descuentosUSD;
            }
            set
            {
                descuentosUSD = value;
            }
        }

        public decimal TExentoUSD
        {
            get
            {
                return tExentoUSD;
            }
            set
            {
                tExentoUSD = value;
            }
        }
        public decimal TGravableAUSD
        {
            get
            {
                return tGravableAUSD;
            }
            set
            {
                tGravableAUSD = value;
            }
        }

        public decimal ImpuestoAUSD
        {
            get
            {
                return impuestoAUSD;
            }
            set
            {
                impuestoAUSD = value;
            }
        }

        public decimal TGravableBUSD
        {
            get
            {
                return tGravableBUSD;
            }
            set
            {
                tGravableBUSD = value;
            }
        }

        public decimal ImpuestoBUSD
        {
            get
            {
                return impuestoBUSD;
            }
            set
            {
                impuestoBUSD = value;
            }
        }

        public decimal TGravableCUSD
        {
            get
            {
                return tGravableCUSD;
            }
            set
            {
                tGravableCUSD = value;
            }
        }

        public decimal ImpuestoCUSD
        {
            get
            {
                return impuestoCUSD;
            }
            set
            {
                impuestoCUSD = value;
            }
        }

        public decimal TGravableIGTFUSD
        {
            get
            {
                return tGravableIGTFUSD;
            }
            set
            {
                tGravableIGTFUSD = value;
            }
        }

        public decimal ImpuestoIGTFUSD
        {
            get
            {
                return impuestoIGTFUSD;
            }
            set
            {
                impuestoIGTFUSD = value;
            }
        }

        public decimal MtoTotalUSD
        {
            get
            {
                return mtoTotalUSD;
            }
            set
            {
                mtoTotalUSD = value;
            }
        }
	
        /// <summary>
        /// Builds both the local and the dollar totals for a transaction. The factor is read from
        /// the transaction, so the caller passes only the currency.
        /// </summary>
        public static InvoiceTaxTotals FromTransaction(cTransERP transaction, string currency)
        {
            // FirstOrDefault takes the first tax of each VAT type, so later duplicates of that
            // type are ignored. A missing type yields null, and its base and tax below become
            // zero.
            cTax ivaA = transaction.lTAXES?.Where((cTax tax) => tax.TipoIVA == 1).FirstOrDefault();
            cTax ivaB = transaction.lTAXES?.Where((cTax tax) => tax.TipoIVA == 2).FirstOrDefault();
            cTax ivaC = transaction.lTAXES?.Where((cTax tax) => tax.TipoIVA == 3).FirstOrDefault();
            decimal factor = transaction.Factor;
            decimal monto = transaction.Monto;
            decimal descuentos = transaction.Descuentos;
            decimal tExento = transaction.TExento;
            decimal tGravableA = ((ivaA != null) ? ivaA.TGravable : decimal.Zero);
            decimal impuestoA = ((ivaA != null) ? ivaA.Monto : decimal.Zero);
            decimal tGravableB = ((ivaB != null) ? ivaB.TGravable : decimal.Zero);
            decimal impuestoB = ((ivaB != null) ? ivaB.Monto : decimal.Zero);
            decimal tGravableC = ((ivaC != null) ? ivaC.TGravable : decimal.Zero);
            decimal impuestoC = ((ivaC != null) ? ivaC.Monto : decimal.Zero);
            decimal tGravableIGTF = transaction.TGravableIGTF;
            decimal mtoIGTF = transaction.MtoIGTF;
            decimal mtoTotal = transaction.MtoTotal;
            // Both sets start as copies of the same transaction amounts. Only one set is
            // converted, chosen by currency, and the other is returned as read.
            decimal montoUSD = monto;
            decimal descuentosUSD = descuentos;
            decimal tExentoUSD = tExento;
            decimal tGravableAUSD = tGravableA;
            decimal impuestoAUSD = impuestoA;
            decimal tGravableBUSD = tGravableB;
            decimal impuestoBUSD = impuestoB;
            decimal tGravableCUSD = tGravableC;
            decimal impuestoCUSD = impuestoC;
            decimal tGravableIGTFUSD = tGravableIGTF;
            decimal mtoIGTFUSD = mtoIGTF;
            decimal mtoTotalUSD = mtoTotal;
            // Conversion runs only when the factor is above one. A factor of one, zero or less
            // leaves both sets equal to the transaction amounts, so the divisions below never see
            // zero. A currency matching neither entry also leaves both sets unconverted.
            if (transaction.Factor > decimal.One)
            {
                // Entry 447 selects conversion into the local set by multiplying. Entry 450 below
                // selects conversion into the dollar set by dividing.
                if (currency == StringTable.ReadPackedString(447))
                {
                    monto *= factor;
                    descuentos *= factor;
                    tExento *= factor;
                    tGravableA = tGravableA * factor;
                    // The tax is recomputed from the converted base at MtoTax percent, not scaled
                    // from the stored tax. For example, a base of 10 at factor 36.5 gives 365, and
                    // a rate of 16 gives 58.4. ivaA is only dereferenced when the base is
                    // positive, and a missing entry leaves the base at zero.
                    impuestoA = ((tGravableA > decimal.Zero) ? (ivaA.MtoTax * tGravableA / new decimal(100)) : decimal.Zero);
                    tGravableB = tGravableB * factor;
                    impuestoB = ((tGravableB > decimal.Zero) ? (ivaB.MtoTax * tGravableB / new decimal(100)) : decimal.Zero);
                    tGravableC = tGravableC * factor;
                    impuestoC = ((tGravableC > decimal.Zero) ? (ivaC.MtoTax * tGravableC / new decimal(100)) : decimal.Zero);
                    tGravableIGTF = tGravableIGTF * factor;
                    // The levy is a fixed 3 percent of the converted levy base. For example, a
                    // base of 200 gives 6. A zero or negative base gives no levy.
                    mtoIGTF = ((tGravableIGTF > decimal.Zero) ? (new decimal(3) * tGravableIGTF / new decimal(100)) : decimal.Zero);
                    // The total is rebuilt from the converted parts rather than scaled. Monto and
                    // Descuentos are not part of this sum.
                    mtoTotal = tExento + tGravableA + impuestoA + tGravableB + impuestoB + tGravableC + impuestoC + mtoIGTF;
                }
                else if (currency == StringTable.ReadPackedString(450))
                {
                    montoUSD /= factor;
                    descuentosUSD /= factor;
                    tExentoUSD /= factor;
                    tGravableAUSD /= factor;
                    impuestoAUSD = ((tGravableAUSD > decimal.Zero) ? (ivaA.MtoTax * tGravableAUSD / new decimal(100)) : decimal.Zero);
                    tGravableBUSD /= factor;
                    impuestoBUSD = ((tGravableBUSD > decimal.Zero) ? (ivaB.MtoTax * tGravableBUSD / new decimal(100)) : decimal.Zero);
                    tGravableCUSD /= factor;
                    impuestoCUSD = ((tGravableCUSD > decimal.Zero) ? (ivaC.MtoTax * tGravableCUSD / new decimal(100)) : decimal.Zero);
                    tGravableIGTFUSD /= factor;
                    // Like the other dollar bases, tGravableIGTFUSD is divided by the factor, and
                    // the 3 percent levy is taken on that value.
                    mtoIGTFUSD = ((tGravableIGTFUSD > decimal.Zero) ? (new decimal(3) * tGravableIGTFUSD / new decimal(100)) : decimal.Zero);
                    mtoTotalUSD = tExentoUSD + tGravableAUSD + impuestoAUSD + tGravableBUSD + impuestoBUSD + tGravableCUSD + impuestoCUSD + mtoIGTFUSD;
                }
            }
            // ImpuestoIGTF and ImpuestoIGTFUSD are filled from mtoIGTF and mtoIGTFUSD.
            return new InvoiceTaxTotals
            {
                Monto = monto,
                Descuentos = descuentos,
                TExento = tExento,
                TGravableA = tGravableA,
                ImpuestoA = impuestoA,
                TGravableB = tGravableB,
                ImpuestoB = impuestoB,
                TGravableC = tGravableC,
                ImpuestoC = impuestoC,
                TGravableIGTF = tGravableIGTF,
                ImpuestoIGTF = mtoIGTF,
                MtoTotal = mtoTotal,
                MontoUSD = montoUSD,
                DescuentosUSD = descuentosUSD,
                TExentoUSD = tExentoUSD,
                TGravableAUSD = tGravableAUSD,
                ImpuestoAUSD = impuestoAUSD,
                TGravableBUSD = tGravableBUSD,
                ImpuestoBUSD = impuestoBUSD,
                TGravableCUSD = tGravableCUSD,
                ImpuestoCUSD = impuestoCUSD,
                TGravableIGTFUSD = tGravableIGTFUSD,
                ImpuestoIGTFUSD = mtoIGTFUSD,
                MtoTotalUSD = mtoTotalUSD
            };
        }
    }
}
