/*
 * Two-state code: 0 manual, 1 auto.
 */
namespace GEM_XGem300Pro
{
    enum _eLoadPortAccessModeState
    {
        LoadPortAccessMode_Manual = 0,
        LoadPortAccessMode_Auto = 1
    }
}
