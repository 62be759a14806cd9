/*
 * Message kind codes starting at 1, so 0 matches no member.
 */
namespace GEM_XGem300Pro
{
    enum _eMessageType
    {
        MessageType_Request = 1,
        MessageType_Response = 2,
        MessageType_Set = 3,
        MessageType_Get = 4,
        MessageType_Event = 5
    }
}
