/*
 * Socket error codes where 0 is success and failures are negative; several reuse EHI numbers with
 * other meanings, e.g. -10002.
 */
namespace XGemPro_XSock
{
    class XNetError
    {
        public const int XE_OK = 0;
        public const int XE_ALREADY_STARTED = -10001;
        public const int XE_INVALID_TCP_PARAM = -10002;
        public const int XE_SOCKET_BIND_ERROR = -10003;
        public const int XE_SOCKET_ERROR = -10004;
        public const int XE_NOT_STARTED = -10005;
        public const int XE_SEND_ERROR = -11000;
    }
}
