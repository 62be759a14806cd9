/*
 * Opens one IPv4 TCP socket, either as a listening server or as an outgoing client, and hands each
 * connected socket to an XSocketEventHandler through OnConnect. OpenServer binds, listens and
 * chains asynchronous accepts through AcceptClientConnect. OpenClient connects asynchronously and
 * delivers the result in OnClientConnect, while OpenClient2 connects synchronously. Each Open call
 * first closes any socket left from an earlier call, and Close releases the current one.
 */
using System;
using System.Net;
using System.Net.Sockets;
using GEM_XGem300Pro;

namespace XGemPro_XSock
{
    class XNetSocket
    {
        private XSocketEventHandler m_eventHandler;
        /// <summary>
        /// The one socket owned here, either the listening server socket or the client connection.
        /// Each Open method closes and replaces it, and Close sets it to null.
        /// </summary>
        private Socket m_socket;
        private XSockLog m_log;

        public XNetSocket(XSocketEventHandler seHandler, XSockLog xlog)
        {
            m_eventHandler = seHandler;
            m_log = xlog;
        }

        public void Close()
        {
            if (m_socket != null)
            {
                m_socket.Close();
                m_socket = null;
            }
        }

        /// <summary>
        /// Binds to the given IPv4 address and port, listens with a backlog of 5, and starts the
        /// first asynchronous accept. Bind and listen failures both return the listen-error code.
        /// Only SocketException is caught, so a malformed address string throws from
        /// IPAddress.Parse.
        /// </summary>
        public int OpenServer(string ip, int port)
        {
            if (m_socket != null)
            {
                GEM_XGem300Pro.XLogLib.WriteProcLog(string.Format("XNetSocket::OpenServer() Clearing previous socket"));
                m_socket.Close();
            }
            
            m_socket = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);

            IPEndPoint iep = new IPEndPoint(IPAddress.Parse(ip), port);

            try
            {
                m_socket.Bind(iep);
            }
            catch (SocketException se)
            {
                GEM_XGem300Pro.XLogLib.WriteProcLog(string.Format("XNetSocket::OpenServer() Socket Bind Error:{0}, {1}", se.ErrorCode, se.Message));
                return (int)LErrorCode.X_ERR_EQ_TCPIP_LISTEN_ERROR;
            }

            try
            {
                m_socket.Listen(5);
                GEM_XGem300Pro.XLogLib.WriteProcLog(string.Format("XNetSocket::OpenServer() BeginAccept() begin"));
                m_socket.BeginAccept(new AsyncCallback(AcceptClientConnect), m_socket);
                GEM_XGem300Pro.XLogLib.WriteProcLog(string.Format("XNetSocket::OpenServer() BeginAccept() end"));
            }
            catch (SocketException se)
            {
                GEM_XGem300Pro.XLogLib.WriteProcLog(string.Format("XNetSocket::OpenServer() Socket Listen Error:{0}, {1}", se.ErrorCode, se.Message));
                return (int)LErrorCode.X_ERR_EQ_TCPIP_LISTEN_ERROR;
            }

            return (int)LErrorCode.X_ERR_SUCCESS;
        }

        /// <summary>
        /// Runs once per accepted connection as the async callback. It works on the listening
        /// socket passed as the async state, not on m_socket, so replacing m_socket doesn't
        /// redirect it. Once the listener is closed, EndAccept or the next BeginAccept throws
        /// ObjectDisposedException, which is logged and ends the accept chain.
        /// </summary>
        private void AcceptClientConnect(IAsyncResult iar)
        {
            Socket socket = (Socket)iar.AsyncState;
            Socket newsocket = null;

            try
            {
                newsocket = socket.EndAccept(iar);
            }
            catch (SocketException se)
            {
                GEM_XGem300Pro.XLogLib.WriteProcLog(string.Format("XNetSocket::AcceptClientConnect() Server socket exception:{0}, {1}", se.ErrorCode, se.Message));
                return;
            }
            catch (ObjectDisposedException ode)
            {
                GEM_XGem300Pro.XLogLib.WriteProcLog(string.Format("XNetSocket::AcceptClientConnect() Object exception:{0}", ode.Message));
                return;
            }

            // The accepted socket goes to the handler; if there is no handler it is closed at once
            // so the connection is not left open.
            if (m_eventHandler != null)
            {
                m_eventHandler.OnConnect(newsocket);
            }
            else
            {
                newsocket.Close();
            }

            // Re-arms the accept so the server keeps taking further connections, with one callback
            // per connection.
            try
            {
                socket.BeginAccept(new AsyncCallback(AcceptClientConnect), socket);
            }
            catch (SocketException se)
            {
                GEM_XGem300Pro.XLogLib.WriteProcLog(string.Format("XNetSocket::AcceptClientConnect() Server socket exception:{0}, {1}", se.ErrorCode, se.Message));
            }
            catch (ObjectDisposedException ode)
            {
                GEM_XGem300Pro.XLogLib.WriteProcLog(string.Format("XNetSocket::AcceptClientConnect() Object exception:{0}", ode.Message));
            }
        }

        /// <summary>
        /// Starts a non-blocking connect and returns success at once, so success here only means
        /// the attempt began. The outcome arrives later in OnClientConnect.
        /// </summary>
        public int OpenClient(string ip, int port)
        {
            GEM_XGem300Pro.XLogLib.WriteProcLog(string.Format("XNetSocket::OpenClient() OpenClient socket:ip={0}, port={1}", ip, port));
            if (m_socket != null)
            {
                GEM_XGem300Pro.XLogLib.WriteProcLog(string.Format("XNetSocket::OpenClient() Clearing previous socket"));
                m_socket.Close();
            }

            try
            {
                m_socket = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);

                IPEndPoint iep = new IPEndPoint(IPAddress.Parse(ip), port);

                m_socket.BeginConnect(iep, new AsyncCallback(OnClientConnect), m_socket);
            }
            catch (SocketException se)
            {
                GEM_XGem300Pro.XLogLib.WriteProcLog(string.Format("XNetSocket::OpenClient() Socket exception:{0}, {1}", se.ErrorCode, se.Message));
                return (int)LErrorCode.X_ERR_EQ_TCPIP_LISTEN_ERROR;
            }

            return (int)LErrorCode.X_ERR_SUCCESS;
        }

        /// <summary>
        /// Blocking variant: Connect waits on the calling thread, and OnConnect runs on that thread
        /// before this method returns. A refused or failed connect returns the listen-error code.
        /// </summary>
        public int OpenClient2(string ip, int port)
        {
            GEM_XGem300Pro.XLogLib.WriteProcLog(string.Format("XNetSocket::OpenClient2() OpenClient socket:ip={0}, port={1}", ip, port));
            if (m_socket != null)
            {
                GEM_XGem300Pro.XLogLib.WriteProcLog(string.Format("XNetSocket::OpenClient2() Clearing previous socket"));
                m_socket.Close();
            }

            try
            {
                m_socket = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);

                IPEndPoint iep = new IPEndPoint(IPAddress.Parse(ip), port);

                m_socket.Connect(iep);
                GEM_XGem300Pro.XLogLib.WriteProcLog(string.Format("XNetSocket::OpenClient2() Socket connected"));
                m_eventHandler.OnConnect(m_socket);
            }
            catch (SocketException se)
            {
                GEM_XGem300Pro.XLogLib.WriteProcLog(string.Format("XNetSocket::OpenClient() Socket exception:{0}, {1}", se.ErrorCode, se.Message));
                return (int)LErrorCode.X_ERR_EQ_TCPIP_LISTEN_ERROR;
            }

            return (int)LErrorCode.X_ERR_SUCCESS;
        }

        /// <summary>
        /// Callbacks that arrive after Close has set m_socket to null are ignored. On success the
        /// connected socket goes to OnConnect. On a SocketException it goes to OnConnectError, or
        /// is closed if there is no handler.
        /// </summary>
        private void OnClientConnect(IAsyncResult iar)
        {
            Socket socket = (Socket)iar.AsyncState;

            if (m_socket == null)
            {
                return;
            }

            try
            {
                socket.EndConnect(iar);
                
                GEM_XGem300Pro.XLogLib.WriteProcLog(string.Format("XNetSocket::OnClientConnect() Socket connected"));
                m_eventHandler.OnConnect(socket);
            }
            catch (SocketException se)
            {
                GEM_XGem300Pro.XLogLib.WriteProcLog(string.Format("XNetSocket::OnClientConnect() Socket exception:{0}, {1}", se.ErrorCode, se.Message));
                if (m_eventHandler != null) m_eventHandler.OnConnectError(socket);
                else socket.Close();
            }
            catch (ObjectDisposedException ode)
            {
                GEM_XGem300Pro.XLogLib.WriteProcLog(string.Format("XNetSocket::OnClientConnect() Object exception:{0}", ode.Message));
            }
        }
    }
}
