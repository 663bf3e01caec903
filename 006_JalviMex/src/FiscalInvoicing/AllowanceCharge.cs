/*
 * Plain data holder for one allowance or charge: a flag, a code, a reason and two decimal amounts.
 */
namespace FiscalInvoicing
{
    internal class AllowanceCharge
    {
        public bool charge_indicator { get; set; }
        public string discount_code { get; set; }
        public string allowance_charge_reason { get; set; }
        public decimal amount { get; set; }
        public decimal base_amount { get; set; }
    }
}
