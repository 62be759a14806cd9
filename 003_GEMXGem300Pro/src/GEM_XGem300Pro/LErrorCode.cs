namespace GEM_XGem300Pro
{
    /// <summary>
    /// Results of the link and variable layers (XNetSocket, LDataManager).
    /// </summary>
    enum LErrorCode
    {
        X_ERR_SUCCESS = Global.EHI_NO_ERR,
        X_ERR_EQ_TCPIP_LISTEN_ERROR = Global.EHI_NOT_CONNECTED,
        X_ERR_FAIL_INCONSISTENT_VAR = Global.EHI_NOT_FILE_MEMORY,
        X_ERR_FAIL_VID_NOT_DEFINED = Global.EHI_INVALID_VID
    }
}
