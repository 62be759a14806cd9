namespace GEM_XGem300Pro
{
    /// <summary>
    /// Results of the LXGemProc calls, on the scale of the EHI_ codes in Global.
    /// </summary>
    enum EProcError
    {
        EpError_OK = Global.EHI_NO_ERR,
        EpError_Invalid_Param = Global.EHI_INVALID_PARAMETER,
        EpError_Disconnected = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM
    }
}
