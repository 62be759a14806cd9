/*
 * Two-state code: 0 not reserved, 1 reserved.
 */
namespace GEM_XGem300Pro
{
    enum _eLoadPortReservationState
    {
        LoadPortReservation_NotReserved = 0,
        LoadPortReservation_Reserved = 1
    }
}
