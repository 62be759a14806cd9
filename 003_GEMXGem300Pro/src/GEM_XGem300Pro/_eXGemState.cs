namespace GEM_XGem300Pro
{
    enum _eXGemState
    {
        // for general
        XGemState_Unknown = -1,

        // for initial state
        XGemState_Init = 0,

        // for GEM state
        XGemState_Idle = 1,
        XGemState_Setup = 2,

        // for SEC/GEM state
        XGemState_Ready = 3,
        XGemState_Execute = 4
    }
}
