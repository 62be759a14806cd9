/*
 * Chooses whether carrier-out covers all carriers (0) or one (1).
 */
namespace GEM_XGem300Pro
{
    enum _eCarrierOut
    {
        CarrierOut_All = 0,
        CarrierOut_One = 1
    }
}
