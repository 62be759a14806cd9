/*
 * Slot map type codes 0 to 5, where 0 is undefined and the rest name occupancy results such as
 * double or cross slotted.
 */
namespace GEM_XGem300Pro
{
    enum _eCarrierSlotMapType
    {
        CarrierSlotMapType_Undefined = 0,
        CarrierSlotMapType_Empty = 1,
        CarrierSlotMapType_NotEmpty = 2,
        CarrierSlotMapType_CorrectlyOccupied = 3,
        CarrierSlotMapType_DoubleSlotted = 4,
        CarrierSlotMapType_CrossSlotted = 5
    }
}
