/*
 * Carrier movement steps as codes 0 to 4, from moved through in and out completion.
 */
namespace GEM_XGem300Pro
{
    enum _eCarrierAction
    {
        CarrierAction_Moved = 0,
        CarrierAction_InStarted = 1,
        CarrierAction_InCompleted = 2,
        CarrierAction_OutStarted = 3,
        CarrierAction_OutCompleted = 4
    }
}
