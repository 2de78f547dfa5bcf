/*
 * Payment type names, numbered from 0 in declaration order, so Credit is 0 and Transfer is 4.
 */
namespace IntegradorPluggTo.Enums
{
    public enum EPaymentTypes
    {
        Credit,
        Debit,
        Ticket,
        Voucher,
        Transfer
    }
}
