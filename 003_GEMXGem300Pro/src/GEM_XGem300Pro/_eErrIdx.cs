namespace GEM_XGem300Pro
{
    /// <summary>
    /// Results of the XGem300ProNet wrappers before anything is passed on.
    /// </summary>
    enum _eErrIdx
    {
        eNOT_INIT_DRIVER = Global.EHI_NOT_INITIALIZED,
        eInvalidParam = Global.EHI_INVALID_PARAMETER
    }
}
