/*
 * Delivery type names, numbered from 0 in declaration order, from Standard to Scheduled.
 */
namespace IntegradorPluggTo.Enums
{
    public enum EDeliveryTypes
    {
        Standard,
        Express,
        Onehour,
        Pickup,
        Fulfillment,
        Economy,
        International,
        Scheduled
    }
}
