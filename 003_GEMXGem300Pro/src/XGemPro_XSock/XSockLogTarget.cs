/*
 * Log destination codes: debug 0, event 1, alarm 2.
 */
namespace XGemPro_XSock
{
    internal enum XSockLogTarget
    {
        DEBUG = 0,
        EVENT = 1,
        ALARM = 2
    }
}
