using System.Diagnostics;
using CydeTra;

namespace FiscalBridge
{
    /// <summary>
    /// Holds one line's price, tax and total in local currency and in dollars.
    /// </summary>
    class LineTotals
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal precio;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal imp;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal total;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal precioUSD;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal impUSD;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal totalUSD;

        public decimal Precio
        {
            get
            {
                return precio;
            }
            set
            {
                precio = value;
            }
        }

        public decimal Imp
        {
            get
            {
                return imp;
            }
            set
            {
                imp = value;
            }
        }

        public decimal Total
        {
            get
            {
                return total;
            }
            set
            {
                total = value;
            }
        }

        public decimal PrecioUSD
        {
            get
            {
                return precioUSD;
            }
            set
            {
                precioUSD = value;
            }
        }

        public decimal ImpUSD
        {
            get
            {
                return impUSD;
            }
            set
            {
                impUSD = value;
            }
        }

        public decimal TotalUSD
        {
            get
            {
                return totalUSD;
            }
            set
            {
                totalUSD = value;
            }
        }

        /// <summary>
        /// Converts one line by the factor passed in. Only one set changes, chosen by currency, and
        /// the other keeps the item's values.
        /// </summary>
        public static LineTotals FromItem(cItemTrans item, decimal factor, string currency)
        {
            decimal precio = item.Precio;
            decimal montoImp = item.MontoImp;
            decimal totalItem = item.TotalItem;
            decimal precioUSD = item.Precio;
            decimal montoImpUSD = item.MontoImp;
            decimal totalItemUSD = item.TotalItem;
            // The line threshold is a factor above zero, while the transaction uses above one. A
            // factor of zero or less leaves both sets at the item's own values.
            if (factor > decimal.Zero)
            {
                if (currency == StringTable.ReadPackedString(447))
                {
                    precio *= factor;
                    // The line tax is rebuilt from TGravable at MtoTax percent, not from MontoImp.
                    // For example, TGravable 100 at factor 40 gives 4000, and a rate of 16 gives
                    // 640.
                    montoImp = item.MtoTax * (item.TGravable * factor) / new decimal(100);
                    totalItem *= factor;
                }
                else if (currency == StringTable.ReadPackedString(450))
                {
                    precioUSD /= factor;
                    // In the dollar direction, 100 at factor 40 gives a base of 2.5, and a rate of
                    // 16 gives 0.4.
                    montoImpUSD = item.MtoTax * (item.TGravable / factor) / new decimal(100);
                    totalItemUSD /= factor;
                }
            }
            return new LineTotals
            {
                Precio = precio,
                Imp = montoImp,
                Total = totalItem,
                PrecioUSD = precioUSD,
                ImpUSD = montoImpUSD,
                TotalUSD = totalItemUSD
            };
        }
    }
}
