/*
 * Raw Socket callbacks. Unlike XSockEventHandler, OnReceive gets no bytes, and connect failures
 * have their own callback.
 */
using System.Net.Sockets;

namespace XGemPro_XSock
{
    internal interface XSocketEventHandler
    {
        void OnConnect(Socket sock);
        void OnClose(Socket sock);
        void OnReceive(Socket sock);
        void OnConnectError(Socket sock);
    }
}
