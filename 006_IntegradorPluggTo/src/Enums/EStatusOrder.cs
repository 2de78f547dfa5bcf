/*
 * Order statuses named in lowercase snake_case, so ToString gives those exact texts; the numbers
 * run from 0 for pending to 12 for under_review.
 */
namespace IntegradorPluggTo.Enums
{
    public enum EStatusOrder
    {
        pending,
        partial_payment,
        approved,
        waiting_invoice,
        invoice_error,
        invoiced,
        shipping_informed,
        picking,
        shipped,
        shipping_error,
        delivered,
        canceled,
        under_review,
    }
}
