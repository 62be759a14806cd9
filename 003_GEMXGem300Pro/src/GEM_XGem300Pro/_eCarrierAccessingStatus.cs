namespace GEM_XGem300Pro
{
    /// <summary>
    /// -1 is kept outside the 0..3 range so that "no state" cannot be confused with a real
    /// accessing status.
    /// </summary>
    enum _eCarrierAccessingStatus
    {
        CarrierAccessing_NoState = -1,

        /****************************************************************************
        *  The carrier is available for access(i.e. Carrier is placed)
        ****************************************************************************/
        CarrierAccessing_NotAccessed = 0,

        /****************************************************************************
        *  Access is on going(or the carrier is halfly loaded and being waited)
        ****************************************************************************/
        CarrierAccessing_InAccess = 1,

        /****************************************************************************
        *  Ready to be taken out
        ****************************************************************************/
        CarrierAccessing_CarrierComplete = 2,

        /****************************************************************************
        *  Access is suddenly stopped, so ready to be taken out(may not be loaded all)
        ****************************************************************************/
        CarrierAccessing_Stopped = 3
    }
}
