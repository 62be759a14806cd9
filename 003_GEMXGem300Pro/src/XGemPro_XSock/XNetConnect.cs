/*
 * Handles one connected TCP socket. The constructor records the peer address, starts an
 * asynchronous receive and starts a notify thread. OnReceive passes each chunk of bytes to
 * XStreamBuffer, which splits out complete messages. Those messages go into m_msgQ, and the event
 * is signalled. The notify thread takes them off the queue and hands them to the event handler in
 * the order they arrived. SendString and SendByte add a little-endian length header and send
 * asynchronously. m_socketClosed serves as both the closed flag and the lock around every socket
 * call. m_stopRequested ends the receive loop and the notify thread, and it makes sure
 * NotifyChildClose reaches the manager at most once.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Text;
using GEM_XGem300Pro;

namespace XGemPro_XSock
{
    /// <summary>
    /// Each instance owns its socket, its receive buffer, its message queue and one notify thread.
    /// </summary>
    class XNetConnect
    {
        // Total assigned count.
        public static int m_totalAssignedCount = 1;

        internal enum XNetCommand { cmdLinkTestReq = 1, cmdLinkTestRsp = 2, cmdXNetData = 3, cmdSeparateReq = 5 };
        private int m_uid;    // this connection's uid. 
        private int m_peerPort;     // target port.
        private String m_peerIP = "";      // target ip.

        private System.Net.Sockets.Socket m_socket = null; // this connection's socket s.
        /// <summary>
        /// Read without a lock by the notify thread and by OnReceive; once it is set, neither
        /// continues.
        /// </summary>
        private XNetFlag<bool> m_stopRequested = new XNetFlag<bool>(false);  // stop flag.

        /// <summary>
        /// Each completed receive delivers at most 8192 bytes, which are passed on to
        /// m_StreamBuffer.
        /// </summary>
        private byte[] m_recvBuff = new byte[8192]; // recv buff.
        private XNetFlag<bool> m_socketClosed = new XNetFlag<bool>(false); // socket is closed or not.

        private System.Threading.Thread m_notifyThread = null; // notify thread. 
        private DateTime m_socketClosedTime; // socket closed time.

        private XSockEventHandler m_xnetEventHandler; // xnet event handler.
        private XNetConnectMgr m_xnetConnectMgr; // xnet connectionmgr.

        private Queue m_msgQ = null; // Message q.
        /// <summary>
        /// Set once for each queued message; auto-reset wakes the waiting notify thread a single
        /// time.
        /// </summary>
        private System.Threading.AutoResetEvent m_waitMsgEvent = new System.Threading.AutoResetEvent(false);

        XStreamBuffer m_StreamBuffer = new XStreamBuffer();
        XSockLog m_log;
        // recv buffer size.
        int m_nReceiveBufferSize = 100000;
        /// <summary>
        /// Returns the counter and then increments it, so the first connection gets uid 1 and the
        /// next gets 2.
        /// </summary>
        public static int AssignUID()
        {
            return m_totalAssignedCount++;
        }
        public bool isSocketClosed()
        {
            bool bReturn;
            lock (m_socketClosed)
            {
                bReturn = m_socketClosed.Value;
            }
            return bReturn;
        }
        public String GetRemoteIP()
        {
            return m_peerIP;
        }
        public int GetRemotePort()
        {
            return m_peerPort;
        }
        public int GetUID()
        {
            return m_uid;
        }
        public DateTime GetClosedTime()
        {
            return m_socketClosedTime;
        }
        public XNetConnect(System.Net.Sockets.Socket sock,
            XSockEventHandler eHandler,
            XNetConnectMgr cMgr, XSockLog xlog, int nReceiveBufferSize)
        {
            // The uid is assigned before the try block, so a connection whose setup fails still
            // has one for logging.
            m_uid = AssignUID();
            m_socket = sock;
            m_socketClosed.Value = false;
            try
            {
                m_nReceiveBufferSize = nReceiveBufferSize;

                // The stream buffer that reassembles messages is sized from the caller's value,
                // separate from the 8192-byte receive buffer.
                m_StreamBuffer.SetAllocBufferSize(nReceiveBufferSize);

                // set Event Handler.
                m_xnetEventHandler = eHandler;
                m_xnetConnectMgr = cMgr;

                // set peer ip.
                m_peerIP = ((System.Net.IPEndPoint)(sock.RemoteEndPoint)).Address.ToString();
                m_peerPort = ((System.Net.IPEndPoint)(sock.RemoteEndPoint)).Port;



                // message q.
                m_msgQ = new System.Collections.Queue();

                // The receive starts before the notify thread exists. Messages that arrive first
                // wait in m_msgQ until the thread starts and empties it.
                m_socket.BeginReceive(m_recvBuff, 0, m_recvBuff.Length,
                    System.Net.Sockets.SocketFlags.None,
                    new AsyncCallback(OnReceive),
                    m_socket);

                // create notify thread name.
                String threadName = m_peerIP + ":" + m_peerPort;

                m_notifyThread = new System.Threading.Thread(new System.Threading.ThreadStart(
                                    notifyEvent));

                m_notifyThread.Name = "notifyThread:" + threadName;
                m_notifyThread.Start();
               
                m_log = xlog;
            }
            catch (System.Net.Sockets.SocketException)
            {
                // Any failure during setup closes the socket through the error path, which also
                // notifies the manager.
                OnSocketError();
            }
            catch (System.ObjectDisposedException)
            {
                OnSocketError();
            }
            catch
            {
                OnSocketError();
            }
        }
        public void Close()
        {
            // Setting the stop flag first means later close paths skip NotifyChildClose, and a
            // pending OnReceive returns without reposting.
            m_stopRequested.Value = true;

            lock (m_socketClosed)
            {
                // The socket is disconnected only if no other path has closed it yet, and the
                // closed time is recorded only in that case.
                if (m_socketClosed.Value == false)
                {
                    m_socket.Disconnect(false);
                    m_socket.Close();
                    m_socketClosedTime = DateTime.Now;
                }
                m_socket = null;
                m_socketClosed.Value = true;
            }

            lock (m_msgQ)
            {
                m_msgQ.Clear();
            }

            // Only the reference is dropped; the thread leaves its loop on its own once it sees
            // the stop flag.
            m_notifyThread = null;
        }

        /// <summary>
        /// Finishes the asynchronous send; any exception from EndSend is swallowed, so send
        /// failures are not reported here.
        /// </summary>
        private void SendCallback(IAsyncResult ar)
        {
            try
            {
                System.Net.Sockets.Socket handler = (System.Net.Sockets.Socket)ar.AsyncState;
                int bytesSent = handler.EndSend(ar);
            }
            catch (Exception)
            {

            }
        }

        public int SendString(String msg)
        {

            // Encoding.Default uses the system's ANSI code page, so both peers must agree on it.
            byte[] msgBytes = System.Text.Encoding.Default.GetBytes(msg);
            // The length field counts its own 4 bytes. For example, "ABC" gives 3 + 4 = 7, sent as
            // header bytes 07 00 00 00 with the lowest byte first.
            int msgTotalBytesLen = msgBytes.Length + 4;

            byte[] xnetMsgBytes = new byte[msgTotalBytesLen];
            // For an empty string the header is never filled in, so four zero bytes are sent.
            if (msgBytes.Length > 0)
            {
                xnetMsgBytes[3] = (byte)((msgTotalBytesLen >> 24) & 0XFF);
                xnetMsgBytes[2] = (byte)((msgTotalBytesLen >> 16) & 0XFF);
                xnetMsgBytes[1] = (byte)((msgTotalBytesLen >> 8) & 0XFF);
                xnetMsgBytes[0] = (byte)((msgTotalBytesLen) & 0XFF);
                Array.Copy(msgBytes, 0, xnetMsgBytes, 4, msgBytes.Length);
            }
            try
            {
                lock (m_socketClosed)
                {
                    // When the socket is already closed the send is skipped, yet the method still
                    // returns 0.
                    if (!m_socketClosed.Value)
                    {
                        m_socket.BeginSend(xnetMsgBytes, 0, xnetMsgBytes.Length,
                            System.Net.Sockets.SocketFlags.None,
                            new AsyncCallback(SendCallback),
                            m_socket);
                    }
                }
            }
            catch (System.Net.Sockets.SocketException e1)
            {

                XLogLib.WriteProcLog(
                                string.Format("XNetConnect::SendString({2}) Socket exception:{0}, {1}",
                                e1.ErrorCode, e1.Message, GetUID()));
                OnSocketError();
                return -1;
            }
            catch (System.ObjectDisposedException e2)
            {

                XLogLib.WriteProcLog(
                                string.Format("XNetConnect::SendString({1}) Object exception:{0}", e2.Message, GetUID()));

                OnSocketError();
                return -1;
            }
            return 0;
        }

        public int SendByte(byte[] msgBytes)
        {

            // The header is 5 bytes: the length in bytes 0 to 3, lowest first, then a 0xFF marker.
            // A 10-byte payload gives 15, sent as 0F 00 00 00 FF.
            int msgTotalBytesLen = msgBytes.Length + 5;

            byte[] xnetMsgBytes = new byte[msgTotalBytesLen];
            // Empty input sends five zero bytes, with no length and no marker.
            if (msgBytes.Length > 0)
            {
                xnetMsgBytes[4] = (byte)(0XFF);
                xnetMsgBytes[3] = (byte)((msgTotalBytesLen >> 24) & 0XFF);
                xnetMsgBytes[2] = (byte)((msgTotalBytesLen >> 16) & 0XFF);
                xnetMsgBytes[1] = (byte)((msgTotalBytesLen >> 8) & 0XFF);
                xnetMsgBytes[0] = (byte)((msgTotalBytesLen) & 0XFF);
                Array.Copy(msgBytes, 0, xnetMsgBytes, 5, msgBytes.Length);
            }
            try
            {
                lock (m_socketClosed)
                {
                    if (!m_socketClosed.Value)
                    {
                        m_socket.BeginSend(xnetMsgBytes, 0, xnetMsgBytes.Length,
                            System.Net.Sockets.SocketFlags.None,
                            new AsyncCallback(SendCallback),
                            m_socket);
                    }
                }
            }
            catch (System.Net.Sockets.SocketException e1)
            {

                XLogLib.WriteProcLog(
                                string.Format("XNetConnect::SendString({2}) Socket exception:{0}, {1}",
                                e1.ErrorCode, e1.Message, GetUID()));
                OnSocketError();
                return -1;
            }
            catch (System.ObjectDisposedException e2)
            {

                XLogLib.WriteProcLog(
                                string.Format("XNetConnect::SendString({1}) Object exception:{0}", e2.Message, GetUID()));

                OnSocketError();
                return -1;
            }
            return 0;
        }

        private void OnReceiveXNetMsg(byte[] buff, int nCount)
        {
            int nInputMsgSize = 0;
            bool bResult = false;
            byte[] bytesMsg = null;

            // A receive chunk may end partway through a message; the stream buffer keeps those
            // bytes until later chunks complete it.
            m_StreamBuffer.Add(buff, nCount);

            // Keeps extracting until no complete message remains, because one chunk can carry
            // several messages.
            do
            {
                if (bResult = m_StreamBuffer.ChkReceivedMsg(ref nInputMsgSize))
                {
                    // create new msg.
                    bytesMsg = new byte[nInputMsgSize];

                    // copy it onto bytesMsg.
                    m_StreamBuffer.GetReceivedMsg(ref bytesMsg, nInputMsgSize);

                    lock (m_msgQ)
                    {
                        m_msgQ.Enqueue(bytesMsg);
                    }

                    // The event is signalled once for each enqueued message.
                    m_waitMsgEvent.Set();
                }
            } while (bResult);
        }

        private void OnReceive(IAsyncResult iar)
        {
            System.Net.Sockets.Socket target = (System.Net.Sockets.Socket)(iar.AsyncState);
            int nBytesRec = 0;
            // After a stop request the receive is neither ended nor reposted, which ends the
            // receive chain.
            if (!m_stopRequested.Value)
            {

                try
                {
                    lock (m_socketClosed)
                    {
                        // If another path already closed the socket, nBytesRec stays 0. The code
                        // below then treats this like a peer close, and OnSocketClose skips the
                        // socket calls.
                        if (!m_socketClosed.Value)
                        {
                            nBytesRec = target.EndReceive(iar);
                        }
                    }
                }
                catch (System.Net.Sockets.SocketException e1)
                {
                    XLogLib.WriteProcLog(
								string.Format("XNetConnect::OnReceive({2}) Socket exception:{0}, {1}",
								e1.ErrorCode, e1.Message, GetUID()));

                    OnSocketError();
                    return;
                }
                catch (System.ObjectDisposedException e2)
                {

                    XLogLib.WriteProcLog(
								string.Format("XNetConnect::OnReceive({1}) Object exception:{0}",
								e2.Message, GetUID()));

                    OnSocketError();
                    return;
                }
            }
            else
            {
                return;
            }

            // EndReceive returns 0 when the peer has shut down its side.
            if (nBytesRec > 0)
            {
                OnReceiveXNetMsg(m_recvBuff, nBytesRec);

                try
                {
                    lock (m_socketClosed)
                    {
                        if (!m_socketClosed.Value)
                        {
                            // A new receive is posted only after this chunk has been parsed, so at
                            // most one receive is outstanding and m_recvBuff is not overwritten
                            // during parsing.
                            m_socket.BeginReceive(m_recvBuff, 0, m_recvBuff.Length,
								System.Net.Sockets.SocketFlags.None,
								new AsyncCallback(OnReceive),
								m_socket);
                        }
                    }
                }
                catch (System.Net.Sockets.SocketException e1)
                {

                    XLogLib.WriteProcLog(
						string.Format("XNetConnect::OnReceive({0}) Socket exception2: {1}", GetUID(), e1.Message)
						);
                    OnSocketError();
                }
                catch (System.ObjectDisposedException e2)
                {
                    XLogLib.WriteProcLog(
                        string.Format("XNetConnect::OnReceive({0}) Object exception2: {1}", GetUID(), e2.Message)
                        );
                    OnSocketError();
                }
            }
            else // target closed socket.
            {
                OnSocketClose();
            }
        }

        /// <summary>
        /// Closes the socket in stages, first Shutdown, then Disconnect, then Close, and then tells
        /// the manager.
        /// </summary>
        private void OnSocketClose()
        {
            XLogLib.WriteProcLog(
                string.Format("XNetConnect::OnSocketClose({0}) begin", GetUID())
                );

            lock (m_socketClosed)
            {
                if (!m_socketClosed.Value)
                {
                    m_socket.Shutdown(System.Net.Sockets.SocketShutdown.Both);
                    m_socket.Disconnect(false);
                    m_socket.Close();
                }
                m_socket = null;
                m_socketClosed.Value = true;

                // socket close.
                m_socketClosedTime = DateTime.Now;
            }

            lock (m_msgQ)
            {
                m_msgQ.Clear();
            }

            // The stop flag is checked and then set, so the manager hears about the close once and
            // the notify thread ends.
            if (!m_stopRequested.Value)
            {
                m_xnetConnectMgr.NotifyChildClose();
                m_stopRequested.Value = true;
            }

            m_notifyThread = null;

            XLogLib.WriteProcLog(
                string.Format("XNetConnect::OnSocketClose({0}) end", GetUID())
                );
        }

        /// <summary>
        /// Same as OnSocketClose, except that the socket is only closed, without Shutdown or
        /// Disconnect.
        /// </summary>
        private void OnSocketErrorClose()
        {
            XLogLib.WriteProcLog(
                string.Format("XNetConnect::OnSocketClose({0}) begin", GetUID())
                );

            lock (m_socketClosed)
            {
                if (!m_socketClosed.Value)
                {
                    m_socket.Close();
                }
                m_socket = null;
                m_socketClosed.Value = true;
                m_socketClosedTime = DateTime.Now;
            }

            lock (m_msgQ)
            {
                m_msgQ.Clear();
            }

            if (!m_stopRequested.Value)
            {
                m_xnetConnectMgr.NotifyChildClose();
                m_stopRequested.Value = true;
            }

            m_notifyThread = null;

            XLogLib.WriteProcLog(
                string.Format("XNetConnect::OnSocketClose({0}) end", GetUID())
                );
        }

        /// <summary>
        /// Every receive, send and setup failure reaches the shared close logic through this
        /// method.
        /// </summary>
        private void OnSocketError()
        {
            XLogLib.WriteProcLog(
                string.Format("XNetConnect::OnSocketError({0})", GetUID())
                );

            OnSocketErrorClose();
        }

        /// <summary>
        /// Notify event thread function.
        /// </summary>
        private void notifyEvent()
        {
            byte[] msg = null;

            // The thread polls every 100 ms even with no signal, so it sees the stop flag within
            // that time, and it takes queued messages without waiting.
            while (!m_stopRequested.Value)
            {
                // The count check here is unlocked and only decides whether to wait; the locked
                // check below decides whether to take a message.
                if (m_msgQ.Count == 0)
                {
                    m_waitMsgEvent.WaitOne(100);
                }
                msg = null;

                lock (m_msgQ)
                {
                    if (m_msgQ.Count > 0)
                    {
                        // get message in queue.
                        msg = (byte[])m_msgQ.Dequeue();
                    }
                }

                // call event handler.
                if (msg != null)
                {
                    XLogLib.WriteProcLog(
                        string.Format("XNetConnect::notifyEvent() Dequeue string: msg={0}", msg)
                        );
                    // The handler runs on the notify thread, one message at a time and in order,
                    // so a slow handler delays every later message.
                    m_xnetEventHandler.OnReceive(this, msg);
                }
            }

            // Logged once the loop has seen the stop flag.
            XLogLib.WriteProcLog(
                        string.Format("XNetConnect::notifyEvent thread done : uid={0}", GetUID())
                        );
        }
    }
}
