/*
 * Carrier ID status codes 0 to 4, with 255 rather than -1 marking no state.
 */
namespace GEM_XGem300Pro
{
    enum _eCarrierIdStatus
    {
        CarrierId_NotRead = 0,
        CarrierId_WaitingForHost = 1,
        CarrierId_VerificationOk = 2,
        CarrierId_VerificationFailed = 3,
        CarrierId_ReceivedFromBind = 4,
        CarrierId_NoState = 255
    }
}
