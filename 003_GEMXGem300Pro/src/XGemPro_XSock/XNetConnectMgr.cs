/*
 * Manages the TCP links for one endpoint. After SetParam, StartConnection either opens a client
 * socket (active) or a listening socket (passive) as m_connect, then starts a monitor thread. That
 * socket reports each new link through XSocketEventHandler.OnConnect, which wraps it in
 * XNetConnect, adds it to m_connectList and tells the outside handler. The monitor removes closed
 * links and reports them. In active mode with no links, it reopens the client socket after a
 * delay. Close stops everything in order and joins the monitor.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using System.Net.Sockets;
using System.Threading;

namespace XGemPro_XSock
{
    class XNetConnectMgr : XSocketEventHandler
    {
        /// <summary>
        /// True means connect out as a client. False means listen for incoming links.
        /// </summary>
        bool m_bActive;
        string m_szIP = "";
        int m_nPort = -1;

        XSockEventHandler m_eventHandler;

        XNetSocket m_connect;
        /// <summary>
        /// The monitor loop polls this flag. Close sets it and clears it again after the join, so a
        /// later StartConnection can run a new monitor.
        /// </summary>
        XNetFlag<bool> m_closeFlag = new XNetFlag<bool>(false);
        /// <summary>
        /// Holds XNetConnect objects. Every access in this class locks on the list itself.
        /// </summary>
        ArrayList m_connectList = new ArrayList();
        Thread m_clientMonitorThread;

        /// <summary>
        /// Set by NotifyChildClose so the monitor can wake before its 200 ms wait runs out.
        /// </summary>
        AutoResetEvent m_waitCloseEvent = new AutoResetEvent(false);

        XSockLog m_log;
        int m_nReceiveBufferSize = 100000;

        /// <summary>
        /// True for the whole of Close, so the monitor does not start a reconnect while links are
        /// being torn down.
        /// </summary>
        bool m_bClosing = false;

        public XNetConnectMgr(XSockEventHandler eHandler, XSockLog xlog)
        {
            m_eventHandler = eHandler;
            m_log = xlog;
        }

        /// <summary>
        /// Send message to connected all entity
        /// </summary>
        /// <param name="msg"></param>
        /// <returns></returns>
        public int Send(string msg)
        {
            // Returns 0 in every case. Closed links are skipped but stay in the list until the
            // monitor removes them. With no links, this only writes the log lines.
            SetXLog(string.Format("XNetConnectMgr::Send() msg:{0}", msg));
            lock (m_connectList)
            {
                foreach (XNetConnect connect in m_connectList)
                {
                    if (!connect.isSocketClosed())
                    {
                        SetXLog(string.Format("XNetConnectMgr::Send({0}) connection find ok", connect.GetUID()));
                        connect.SendString(msg);
                    }
                    else
                    {
                        SetXLog(string.Format("XNetConnectMgr::Send({0}) connection find fail", connect.GetUID()));
                    }
                }
            }
            SetXLog( "XNetConnectMgr::Send() done");

            return 0;
        }

        public int Send(byte[] msg)
        {
            // Formatting a byte array through {0} logs its type name, not its contents.
            SetXLog(string.Format("XNetConnectMgr::Send() msg:{0}", msg));
            lock (m_connectList)
            {
                foreach (XNetConnect connect in m_connectList)
                {
                    if (!connect.isSocketClosed())
                    {
                        SetXLog(string.Format("XNetConnectMgr::Send({0}) connection find ok", connect.GetUID()));
                        connect.SendByte(msg);
                    }
                    else
                    {
                        SetXLog(string.Format("XNetConnectMgr::Send({0}) connection find fail", connect.GetUID()));
                    }
                }
            }
            SetXLog("XNetConnectMgr::Send() done");

            return 0;
        }

        /// <summary>
        /// Send message to designated entity
        /// </summary>
        /// <param name="msg"></param>
        /// <param name="ip"></param>
        /// <param name="port"></param>
        /// <returns></returns>
        public int Send(string msg, string ip, int port)
        {
            SetXLog(string.Format("XNetConnectMgr::Send2(ip:{0}, port:{1}) msg:{2}", ip, port, msg));
            lock (m_connectList)
            {
                foreach (XNetConnect connect in m_connectList)
                {
                    // The match is an exact string compare on IP plus the port. Every matching
                    // open link receives the message. Each non-matching link logs a find-fail
                    // line, so such a line does not mean nothing was sent. Returns 0 whether or
                    // not anything matched.
                    if (!connect.isSocketClosed() && ip == connect.GetRemoteIP() && port == connect.GetRemotePort()) 
                    {
                        SetXLog(string.Format("XNetConnectMgr::Send2() connection find ok"));
                        connect.SendString(msg);
                    }
                    else
                    {
                        SetXLog(string.Format("XNetConnectMgr::Send2() connection find fail"));
                    }
                }
            }
            return 0;
        }

        /// <summary>
        /// Must come before StartConnection. The buffer size is handed to each XNetConnect created
        /// in OnConnect.
        /// </summary>
        public void SetParam(string szIP, int nPort, bool bActive, int nReceiveBufferSize)
        {
            m_szIP = szIP;
            m_nPort = nPort;
            m_bActive = bActive;
            m_nReceiveBufferSize = nReceiveBufferSize;
        }

        public void Close()
        {
            SetXLog(string.Format("XNetConnectMgr::Close() Stopping"));

            
            // Set before anything is closed, so the monitor's reconnect check sees it on its next
            // pass.
            m_bClosing = true;
            
            // A listening socket is closed first, so no link is accepted while the others are
            // being closed. In active mode m_connect holds the link's own socket, closed below.
            if (!m_bActive && m_connect != null)
            {
                m_connect.Close();
            }

            lock (m_connectList)
            {
                foreach (XNetConnect connect in m_connectList)
                {
                    connect.Close();
                }
                m_connectList.Clear();
            }

            // The monitor's own exit path also closes and nulls m_connect, so after the join the
            // check below usually finds null.
            if (m_clientMonitorThread != null)
            {
                SetXLog(string.Format("XNetConnectMgr::Close() Waiting client monitor to be stopped"));
                m_closeFlag.Value = true;
                m_clientMonitorThread.Join();
                m_closeFlag.Value = false;
            }

            if (m_connect != null)
            {
                m_connect.Close();
                m_connect = null;
            }
            m_bClosing = false;
        }

        /// <summary>
        /// On failure, returns the negative code from OpenClient2 or OpenServer, drops the socket
        /// and starts no monitor. On success, returns 0.
        /// </summary>
        public int StartConnection()
        {
            m_connect = new XNetSocket(this, m_log);

            int ret = 0;
            if (m_bActive)
            {
                // Active mode(polling)
                ret = m_connect.OpenClient2(m_szIP, m_nPort);
                if (ret < 0)
                {
                    SetXLog(string.Format("XNetConnectMgr::StartConnection() Active mode start failed:{0}", ret));
                    m_connect.Close();
                    m_connect = null;
                    return ret;
                }
            }
            else
            {
                // Passive mode(listening)
                ret = m_connect.OpenServer(m_szIP, m_nPort);
                if (ret < 0)
                {
                    SetXLog(string.Format("XNetConnectMgr::StartConnection() Passive mode start failed:{0}", ret));
                    m_connect.Close();
                    m_connect = null;
                    return ret;
                }
            }

            SetXLog(string.Format("XNetConnectMgr::StartConnection() XNet param ip={0}, port={1}, active={2}", m_szIP, m_nPort, m_bActive));
            SetXLog(string.Format("XNetConnectMgr::StartConnection() Start connectoin: ret = {0}", ret));

            m_clientMonitorThread = new Thread(new ThreadStart(ClientConnectionMonitor));
            m_clientMonitorThread.Start();

            return 0;
        }

        /// <summary>
        /// Called by a link when it closes, so the monitor removes it promptly instead of after the
        /// full 200 ms wait.
        /// </summary>
        public void NotifyChildClose()
        {
            m_waitCloseEvent.Set();
        }

        /// <summary>
        /// client connection monitoring function.
        /// If it has been closed, 
        /// then retry connect with for active mode. 
        /// or listen with for passive mode.
        /// </summary>
        void ClientConnectionMonitor()
        {
            SetXLog(string.Format("XNetConnectMgr::ClientConnectionMonitor() Client monitoring started"));
            // Start point for the active-mode retry delay. It is reset whenever a link is removed
            // or a reconnect is tried.
            DateTime reconnectTime = DateTime.Now;
            // Once set, this is never cleared. From then on, every pass also sleeps 200 ms,
            // including passes that already waited on the event.
            bool isWaitLogged = false;

            int mCnt = 0;
            while (!m_closeFlag.Value)
            {
                // The count is read under the lock and the lock is released, so the list may
                // change before the scan below, which locks again.
                lock(m_connectList) { mCnt = m_connectList.Count; }
                if (mCnt > 0)
                {
                    m_waitCloseEvent.WaitOne(200);

                    XNetConnect theDone = null;
                    lock (m_connectList)
                    {
                        foreach (XNetConnect connect in m_connectList)
                        {
                            if (connect.isSocketClosed()) // clean closed connection
                            {
                                theDone = connect;
                                // Breaking right after Remove stops the foreach from going on over
                                // a changed ArrayList, which would throw. As a result, at most one
                                // closed link is removed per pass.
                                m_connectList.Remove(connect);
                                break;
                            }
                        }
                    }
                    if (theDone != null)
                    {
                        SetXLog(string.Format("XNetConnectMgr::ClientConnectionMonitor({2}) connection close detected[ip:{0}, port:{1}]", theDone.GetRemoteIP(), theDone.GetRemotePort(), theDone.GetUID()));
                        // The outside handler is called outside the lock, so it can send on other
                        // links without blocking the monitor's scan.
                        m_eventHandler.OnClose(theDone);
                        reconnectTime = DateTime.Now;
                    }
                }
                else if (m_bActive)
                {
                    TimeSpan ts = DateTime.Now - reconnectTime;
                    // Reconnects only when there are no links, active mode is on, the delay has
                    // passed and Close is not running. For example, with an interval of 5 and a
                    // link that dropped at t=0, the first retry comes on the first pass after 5 s.
                    // While not connected, retries then repeat about every 5 s.
                    if (ts.TotalSeconds > XSock.ReconnectInterval && !m_bClosing)
                    {
                        if (m_connect != null)
                        {
                            SetXLog(string.Format("XNetConnectMgr::ClientConnectionMonitor() Reconnecting...[ip:{0}, port:{1}]", m_szIP, m_nPort));
                            // The old socket is closed and replaced. A successful link comes back
                            // through OnConnect, which puts it in the list and so ends this branch
                            // on later passes.
                            m_connect.Close();
                            m_connect = new XNetSocket(this, m_log);
                            m_connect.OpenClient(m_szIP, m_nPort);
                            reconnectTime = DateTime.Now;
                        }
                    }
                    else
                    {
                        isWaitLogged = true;
                    }
                }
                else
                {
                    isWaitLogged = true;
                }
                if (isWaitLogged)
                {
                    Thread.Sleep(200);
                }
            }

            // Clearing mother connection
            SetXLog(string.Format("XNetConnectMgr::ClientConnectionMonitor() clearing old socket"));
            // The monitor closes the main socket itself on exit. This covers a socket opened by a
            // reconnect after Close's earlier check.
            if (m_connect != null)
            {
                m_connect.Close();
                m_connect = null;
            }
            SetXLog(string.Format("XNetConnectMgr::ClientConnectionMonitor() Client monitoring stopped"));

            SetXLog(string.Format("XNet End ================================================================================="));

            SetXLog(string.Format("XNetConnectMgr::ClientConnectionMonitor thread done"));
        }

        #region XSocketEventHandler implement
        // implement XSocketEventHandler
        void XSocketEventHandler.OnConnect(Socket sock)
        {
            // The XNetSocket is created with this object as its handler. Each socket it reports
            // here is wrapped with the configured receive buffer size.
            XNetConnect sockData = new XNetConnect(sock, m_eventHandler, this, m_log, m_nReceiveBufferSize);
            lock (m_connectList)
            {
                m_connectList.Add(sockData);
            }
            // The outside handler is told only after the link is in the list, so a Send made from
            // inside that callback already reaches it.
            m_eventHandler.OnConnect(sockData);
        }

        // implement XSocketEventHandler
        void XSocketEventHandler.OnClose(Socket sock)
        {
        }

        // implement XSocketEventHandler
        void XSocketEventHandler.OnReceive(Socket sock)
        {
            // nothing to do....
        }

        void XSocketEventHandler.OnConnectError(Socket sock)
        {
        }

        #endregion
        /// <summary>
        /// Writes one DEBUG entry. A null log turns logging off, and any exception from the log is
        /// swallowed so logging never breaks socket work.
        /// </summary>
        void SetXLog(string log)
        {
            try
            {
                if (m_log != null)
                {
                    m_log.StartLog(XSockLogTarget.DEBUG, log);
                    m_log.EndLog();
                }
            }
            catch { /* nothing to do */ }
        }

        /// <summary>
        /// The first entry opens an ALARM entry, middle entries are appended and the last one is
        /// written and closes it. For example, with 3 entries the calls are StartLog(0),
        /// WriteLog(1), then WriteLog(2) and EndLog. With one entry, only StartLog runs. Unlike the
        /// other overload, this one does not catch exceptions.
        /// </summary>
        void SetXLog(ArrayList lstLog)
        {
            if (m_log != null)
            {
                for (int i = 0; i < lstLog.Count; i++)
                {
                    if (i == 0)
                    {
                        m_log.StartLog(XSockLogTarget.ALARM, (string)lstLog[i]);
                    }
                    else if (lstLog.Count - 1 == i)
                    {
                        m_log.WriteLog((string)lstLog[i]);
                        m_log.EndLog();
                    }
                    else
                    {
                        m_log.WriteLog((string)lstLog[i]);
                    }
                }
            }
        }
    }
}
