namespace XSecsMsg_C40_02
{
    /// <summary>
    /// Message kinds of the header. The three naming families share numbers, so a request is 1
    /// under each of them; the values match _eMessageType one for one.
    /// </summary>
    public enum XSecsMsgType
    {
        XSMTYPE_REQUEST = 1,
        XSMTYPE_RESPONSE = 2,
        XSMTYPE_NOTIFY = 3,
        XSMTYPE_QUERY = 4,
        XSMTYPE_DATA = 5,
        SECSII = 6,

        erRequestMsg = XSMTYPE_REQUEST,
        erSecondaryMsg = XSMTYPE_RESPONSE,
        erPrimaryMsg = XSMTYPE_NOTIFY,
        erTertiaryMsg = XSMTYPE_QUERY,

        E_MSGTYPE_REQ = XSMTYPE_REQUEST,
        E_MSGTYPE_RSP = XSMTYPE_RESPONSE,
        E_MSGTYPE_SND = XSMTYPE_NOTIFY,
        E_MSGTYPE_RES = XSMTYPE_QUERY,
    }

    public enum _eMessageType
    {
        MessageType_Request = 1,
        MessageType_Response = 2,
        MessageType_Notify = 3,
        MessageType_Query = 4,
        MessageType_Data = 5,
        MessageType_SecsII = 6,
    }
}
