using System;

namespace FiscalBridge
{
    /// <summary>
    /// Seven values kept together and serialised by toJson as Item1 to Item7 (InvoiceMapper.MapAdditionalInfo).
    /// </summary>
    class BalanceSummary<T1, T2, T3, T4, T5, T6, T7> : Tuple<T1, T2, T3, T4, T5, T6, T7>
    {
        public BalanceSummary(T1 item1, T2 item2, T3 item3, T4 item4, T5 item5, T6 item6, T7 item7)
            : base(item1, item2, item3, item4, item5, item6, item7)
        {
        }
    }
}
