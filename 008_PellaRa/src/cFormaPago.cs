using CydeTra;

namespace PellaRa
{
    /// <summary>
    /// One Panamanian payment form built by Func.ConvertToPayPan from the ERP payments.
    /// </summary>
    public class cFormaPago
    {
        public string FormaPago { get; set; }
        public string FormaPagoDesc { get; set; }
        public decimal VlrCuota { get; set; }

        /// <summary>
        /// Payment-form code for an ERP instrument type (cTransERP.lPaysAll), with the codes the
        /// other senders use: -4 credit (term) "01", -1 cash "02", 1 debit card "03", 2 credit card
        /// "04"; any other type is "11", the "other forms" code ConvertToPayPan gives the remainder.
        /// </summary>
        public static string getTipoPayPAN(int iTipoIns)
        {
            switch (iTipoIns)
            {
                case -4: return "01";
                case -1: return "02";
                case 1: return "03";
                case 2: return "04";
                default: return "11";
            }
        }

        /// <summary>
        /// The payment's own instrument description, or its payment description when that is empty.
        /// </summary>
        public static string getTipoPayPANDesc(cPay oPay)
        {
            return string.IsNullOrEmpty(oPay.IntPDescrip) ? oPay.PagoDescrip : oPay.IntPDescrip;
        }
    }
}
