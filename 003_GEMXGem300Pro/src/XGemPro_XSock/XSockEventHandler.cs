/*
 * Connection callbacks keyed by XNetConnect; received data arrives as a byte array.
 */
using System.Net.Sockets;

namespace XGemPro_XSock
{
    internal interface XSockEventHandler
    {
        void OnConnect(XNetConnect Sender);
        void OnClose(XNetConnect Sender);
        void OnReceive(XNetConnect Sender, byte[] Msg);
    }
}
