/*
 * Slot map status codes with the same values as _eCarrierIdStatus, including 255 for no state.
 */
namespace GEM_XGem300Pro
{
    enum _eCarrierSlotMapStatus
    {
        CarrierSlotMap_NotRead = 0,
        CarrierSlotMap_WaitingForHost = 1,
        CarrierSlotMap_VerificationOk = 2,
        CarrierSlotMap_VerificationFailed = 3,
        CarrierSlotMap_ReceivedFromBind = 4,
        CarrierSlotMap_NoState = 255
    }
}
