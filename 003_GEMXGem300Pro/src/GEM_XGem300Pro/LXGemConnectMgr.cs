/*
 * Connects the equipment side to its peer over one of two transports, chosen by
 * m_pXGemProc.m_bTcpIp: an XSock socket that reports through the XSockEventHandler methods, or an
 * XSmNet4CS object created by reflection. OnReceivedThread splits each incoming frame into header
 * and body and sorts it. Awaited acks and data replies store their ack code and release
 * WaitingForHostReply, data replies with ack 0 are also handed to RecvDataManager, and all other
 * messages are queued for a worker that passes them through a chain of decoders. Two background
 * threads start in the constructor and stop in Terminate: one parses raw socket frames, the other
 * drains the decoded-message list. Callers use Initialize, Start, Stop and Terminate in that
 * order, and ResetRecvEvent, SendMsg and WaitingForHostReply in that order for a request that
 * expects a reply.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Threading;
using XSecsMsg_C40_02;
using XSmNetW;

namespace GEM_XGem300Pro
{
    using XGemPro_XSock;

    internal class LXGemConnectMgr : XSockEventHandler
    {
        /// <summary>
        /// Returned when the transport object for the configured mode is missing (Start, Stop,
        /// SendMsg) or already exists (Initialize).
        /// </summary>
        private const int ERROR_INVALID_CONNECT_STATE = -10002;
        /// <summary>
        /// Result a decoder's RecvData gives for a message it does not handle; OnReceived then
        /// offers the message to the next decoder.
        /// </summary>
        private const int ERROR_NOT_FOUND_MESSAGEFUNCTION = -10005;
        /// <summary>
        /// Default result of WaitingForHostReply, kept when the awaited reply does not arrive
        /// within ten seconds.
        /// </summary>
        private const long ERROR_HOST_NO_ACK_SENT = -20023;

        /// <summary>
        /// First decoder OnReceived tries; the five specialised decoders below follow in the order
        /// Cms, Sts, Pj, Cj, Ept.
        /// </summary>
        private LDecodeManager m_pDecodeManager;

        private LDeSts m_pDecodeManager_Sts;
        private LDePj m_pDecodeManager_Pj;
        private LDeCj m_pDecodeManager_Cj;
        private LDeCms m_pDecodeManager_Cms;
        private LDeEpt m_pDecodeManager_Ept;

        /// <summary>
        /// Transport used when m_bTcpIp is true; created by Initialize and released by Terminate.
        /// </summary>
        private XGemPro_XSock.XSock m_pXSock;

        /// <summary>
        /// Set by the connect callbacks and cleared by the disconnect callbacks of either
        /// transport.
        /// </summary>
        public bool m_fConnected;

        /// <summary>
        /// Transport used when m_bTcpIp is false; held as object because Initialize creates it
        /// through reflection, and cast to XSmNet4CS wherever it is used.
        /// </summary>
        object m_objXSmNet;

        /// <summary>
        /// Messages that are not awaited replies, appended by the receive path and taken oldest
        /// first by OnReceived; every access locks the list.
        /// </summary>
        public List<XSecsMsg> m_pLstMessages;

        /// <summary>
        /// Manual-reset, so once SetEvent signals it, it stays signalled until the next
        /// ResetRecvEvent.
        /// </summary>
        ManualResetEvent m_hRcvdEvent = new ManualResetEvent(false);
        /// <summary>
        /// Ack value of the latest reply; written before the event is set, so WaitingForHostReply
        /// reads the value that belongs to the reply that released it.
        /// </summary>
        private Int64 m_nReplyAck;

        public int m_dwStart;

        private LXGemProc m_pXGemProc;

        XGem300ProNet m_pXGemCtrl;

        /// <summary>
        /// Holds one token per received frame; each token asks the event worker for one OnReceived
        /// pass.
        /// </summary>
        private Queue m_EventRunExQ = Queue.Synchronized(new Queue());

        private AutoResetEvent m_waitEventRunEx = new AutoResetEvent(false);

        /// <summary>
        /// Reply name currently awaited; None when nothing is awaited, after a match, or after a
        /// timeout.
        /// </summary>
        private _eRecvMessageName m_eRcvdMsgName;

        private bool m_stopRequestEventRunEx;

        private Thread m_notifyThreadEventRunEx;

        /// <summary>
        /// Raw socket frames, parsed in arrival order by the single receive worker.
        /// </summary>
        private Queue m_RcvMsgRunExQ = Queue.Synchronized(new Queue());

        private AutoResetEvent m_waitRcvMsgRunEx = new AutoResetEvent(false);

        private bool m_stopRequestRcvMsgRunEx;

        private Thread m_notifyThreadRcvMsgRunEx;

        /// <summary>
        /// Both worker threads start here, before Initialize, so they run even if no transport is
        /// ever created; only Terminate stops them.
        /// </summary>
        public LXGemConnectMgr(XGem300ProNet pXGemCtrl, LXGemProc pXGemProc)
        {
            m_pXGemCtrl = pXGemCtrl;
            m_pXGemProc = pXGemProc;

            m_pXSock = null;

            m_fConnected = false;

            m_pDecodeManager = new LDecodeManager(pXGemCtrl, pXGemProc);

            m_pLstMessages = new List<XSecsMsg>();

            m_pXGemProc = pXGemProc;

            m_stopRequestEventRunEx = false;
            m_notifyThreadEventRunEx = new Thread(new ThreadStart(this.notifyEventRunEx));
            m_notifyThreadEventRunEx.Start();

            m_stopRequestRcvMsgRunEx = false;
            m_notifyThreadRcvMsgRunEx = new Thread(new ThreadStart(this.notifyRcvMsgRunEx));
            m_notifyThreadRcvMsgRunEx.Start();

            m_pDecodeManager_Sts = new LDeSts(pXGemCtrl, pXGemProc);
            m_pDecodeManager_Pj = new LDePj(pXGemCtrl, pXGemProc);
            m_pDecodeManager_Cj = new LDeCj(pXGemCtrl, pXGemProc);
            m_pDecodeManager_Cms = new LDeCms(pXGemCtrl, pXGemProc);
            m_pDecodeManager_Ept = new LDeEpt(pXGemCtrl,pXGemProc);
        }

        /// <summary>
        /// Runs Terminate only if it was never called explicitly, because Terminate suppresses
        /// finalization.
        /// </summary>
        ~LXGemConnectMgr()
        {
            Terminate();
        }

        /// <summary>
        /// Creates the transport object for the configured mode but does not connect. Returns 0, or
        /// ERROR_INVALID_CONNECT_STATE if that transport already exists. Only on success does it
        /// create the QofDataID instance that Terminate deletes.
        /// </summary>
        public Int64 Initialize()
        {
            Int64 lRet = 0;
            string szProjectPath = "";
            string szFromID = "";
            string szToID = "";

            if (m_pXGemProc.m_bTcpIp)
            {
                if (m_pXSock != null)
                {
                    lRet = ERROR_INVALID_CONNECT_STATE;
                }
                else
                {
                    // The socket reports connect, close and receive through this object's
                    // OnConnect, OnClose and OnReceive.
                    m_pXSock = new XGemPro_XSock.XSock(this);

                    m_pXSock.SetParam(m_pXGemProc.GetIP(),
                                    (int)m_pXGemProc.GetPort(),
                                    m_pXGemProc.GetActive(), m_pXGemProc.m_nReceiveBufferSize);
                }
            }
            else
            {
                if (m_objXSmNet != null)
                {
                    lRet = ERROR_INVALID_CONNECT_STATE;
                }
                else
                {
                    XSmNetW.XSmNet4CS objXSmNet = null;

                    // The assembly is loaded by name at run time; a failed load throws out of
                    // Initialize, since nothing here catches it.
                    System.Reflection.Assembly asm = System.Reflection.Assembly.Load("XSmNet_C40_01_64");
                    Type classType = asm.GetType("XSmNetW.XSmNet4CS");

                    m_objXSmNet = Activator.CreateInstance(classType);
                    objXSmNet = (XSmNetW.XSmNet4CS)m_objXSmNet;

                    // The events are wired before Start can run, so connect and receive
                    // notifications have a handler from the first one.
                    objXSmNet.OnConnected += new ON_CONNECTED(XSmNet_OnConnected);
                    objXSmNet.OnDisconnected += new ON_DISCONNECTED(XSmNet_OnDisconnected);
                    objXSmNet.OnReceived += new ON_RECEIVED(XSmNet_OnReceived);

                    objXSmNet.LogDaily = m_pXGemProc.m_bLogMakeDailyLog;
                    objXSmNet.LogDir = m_pXGemProc.m_sLogDirectory;
                    objXSmNet.LogKeepDays = (int)m_pXGemProc.m_nLogKeepDay;

                    objXSmNet.LogPrefix = "Debug";
                    objXSmNet.LogExtension = "Log";
                    objXSmNet.LogTimeFormat = 2;

                    // Both ids come from the project path with backslashes turned into slashes: a
                    // path C:\Proj\Eq gives FromID C:/Proj/Eq.eq and ToID C:/Proj/Eq.host.
                    szProjectPath = m_pXGemProc.m_szProjectPath;

                    string tmp_sFrom = szProjectPath;

                    tmp_sFrom = tmp_sFrom.Replace('\\', '/');

                    szFromID = string.Format("{0}.eq", tmp_sFrom);
                    objXSmNet.FromID = szFromID;

                    szToID = string.Format("{0}.host", tmp_sFrom);
                    objXSmNet.ToID = szToID;

                    objXSmNet.BuffSize = (int)m_pXGemProc.GetRecvBufferSize();
                    objXSmNet.DirectCall = true;	// 항상 true!!!!
                    objXSmNet.BinaryType = true;	// 항상 true!!!!

                    objXSmNet.LogEnabled = m_pXGemProc.m_bEnableDebugLog;
                }
            }

            if (lRet == 0)
            {
                QofDataID.CreateInstance();
            }

            if (m_pXGemProc.m_bTcpIp)
            {
                m_pXGemProc.WriteStateLog("LXGemConnectMgr", "Initialize() : TCP/IP Ret = {0}", lRet);
            }
            else
            {
                m_pXGemProc.WriteStateLog("LXGemConnectMgr", "Initialize() : NO TCP/IP Ret = {0}", lRet);
            }
            return lRet;
        }

        private void XSmNet_OnReceived(byte[] pcValue, Int32 nSize)
        {
            // Runs on the XSmNet callback thread and parses the frame at once, whereas the socket
            // path queues frames for the receive worker.
            m_pXGemProc.WriteRecvLog(pcValue);
            OnReceivedThread(pcValue);
        }

        private void XSmNet_OnDisconnected()
        {
            m_pXGemProc.WriteStateLog("CXGemEventWnd", "[CONNECTION STATE] Disonnected NO TCP/IP");
            
            m_fConnected = false;
            m_pXGemProc.SetXGemState(_eXGemState.XGemState_Setup);
        }

        /// <summary>
        /// After a one-second wait on the callback thread, it marks the link Ready and requests
        /// license, parameters and file-stored DVVAL attributes from the peer; the socket OnConnect
        /// does the same without the wait.
        /// </summary>
        private void XSmNet_OnConnected()
        {
            m_pXGemProc.WriteStateLog("CXGemEventWnd", "[CONNECTION STATE] Connected NO TCP/IP");

            System.Threading.Thread.Sleep(1000);

            m_fConnected = true;
            m_pXGemProc.SetXGemState(_eXGemState.XGemState_Ready);

            m_pXGemProc.SendGetLicense();	// License 정보 요청
            m_pXGemProc.SendGetParam();
            m_pXGemProc.SendGetAttributeV(_eClassType.DVVAL, _eMemoryType.File);//file data
        }

        /// <summary>
        /// Starts the transport created by Initialize; returns ERROR_INVALID_CONNECT_STATE if there
        /// is none.
        /// </summary>
        public Int64 Start()
        {
            Int64 lRet = 0;

            string tmpFromID = "";
            string tmpToID = "";

            if (m_pXGemProc.m_bTcpIp)
            {
                if (m_pXSock == null)
                {
                    lRet = ERROR_INVALID_CONNECT_STATE;
                }
                else
                {
                    // The parameters are applied again, so an IP, port, active mode or buffer size
                    // changed after Initialize takes effect on this start.
                    m_pXSock.SetParam(m_pXGemProc.GetIP(),
                                    (int)m_pXGemProc.GetPort(),
                                    m_pXGemProc.GetActive(), m_pXGemProc.m_nReceiveBufferSize);

                    lRet = m_pXSock.Start();
                }
            }
            else
            {
                if (m_objXSmNet == null)
                {
                    lRet = ERROR_INVALID_CONNECT_STATE;
                }
                else
                {
                    XSmNetW.XSmNet4CS objXSmNet = (XSmNetW.XSmNet4CS)m_objXSmNet;

                    if (objXSmNet == null)
                    {
                        lRet = ERROR_INVALID_CONNECT_STATE;
                    }
                    else if ((lRet = objXSmNet.Initialize("")) >= 0)
                    {
                        if ((lRet = objXSmNet.Start()) >= 0)
                        {
                            // The ids are read back only for the log line below.
                            tmpFromID = objXSmNet.FromID;
                            tmpToID = objXSmNet.ToID;
                        }
                    }
                }
            }

            if (m_pXGemProc.m_bTcpIp)
            {
                m_pXGemProc.WriteStateLog("LXGemConnectMgr", "Start() : TCP/IP Ret = {0}, IP:{1}, Port:{2}, Active:{3}", lRet, m_pXGemProc.GetIP(), m_pXGemProc.GetPort(), m_pXGemProc.GetActive() ? "true" : "false");
            }
            else
            {
                m_pXGemProc.WriteStateLog("LXGemConnectMgr", "Start() : NO TCP/IP Ret = {0}, FROMID:{1}, TOID:{2}", lRet, tmpFromID, tmpToID);
            }

            return lRet;
        }

        /// <summary>
        /// Stops the transport but keeps its object, so a later Start finds it instead of returning
        /// ERROR_INVALID_CONNECT_STATE; that code comes back here only when Initialize never
        /// created the object.
        /// </summary>
        public Int64 Stop()
        {
            int lRet = 0;

            if (m_pXGemProc.m_bTcpIp)
            {
                if (m_pXSock == null)
                {
                    lRet = ERROR_INVALID_CONNECT_STATE;
                }
                else
                {
                    m_pXSock.Stop();
                }
            }
            else
            {
                if (m_objXSmNet == null)
                {
                    lRet = ERROR_INVALID_CONNECT_STATE;
                }
                else
                {
                    XSmNetW.XSmNet4CS objXSmNet = (XSmNetW.XSmNet4CS)m_objXSmNet;

                    if (objXSmNet == null)
                    {
                        lRet = ERROR_INVALID_CONNECT_STATE;
                    }
                    else
                    {
                        objXSmNet.Stop();
                        objXSmNet.Terminate();
                    }
                }
            }

            if (m_pXGemProc.m_bTcpIp)
            {
                m_pXGemProc.WriteStateLog("LXGemConnectMgr", "Stop() : TCP/IP Ret = {0}", lRet);
            }
            else
            {
                m_pXGemProc.WriteStateLog("LXGemConnectMgr", "Stop() : NO TCP/IP Ret = {0}", lRet);
            }

            return lRet;
        }

        /// <summary>
        /// Releases the transport, stops both workers and clears all queued data; on a repeat call
        /// the transport and thread steps are skipped because their fields are already null.
        /// </summary>
        public void Terminate()
        {
            // Called first so the finalizer, which also calls Terminate, does not run after an
            // explicit call.
            GC.SuppressFinalize(this);

            if (m_pXGemProc.m_bTcpIp)
            {
                if (m_pXSock != null)
                {
                    m_pXSock.Stop();
                    m_pXSock = null;
                }
            }
            else
            {
                if (m_objXSmNet != null)
                {
                    XSmNetW.XSmNet4CS objXSmNet = (XSmNetW.XSmNet4CS)m_objXSmNet;

                    objXSmNet.Stop();
                    objXSmNet.Terminate();

                    objXSmNet.Dispose();
                    m_objXSmNet = null;
                }
            }

            // Each worker checks its stop flag at least once a second, so Join returns within
            // about a second plus any pass that is already running.
            m_stopRequestEventRunEx = true;
            if (m_notifyThreadEventRunEx != null)
            {
                m_notifyThreadEventRunEx.Join();
                m_notifyThreadEventRunEx = null;
            }
            // Each queue is cleared only after its worker has exited, so no item can be taken
            // during the clear.
            m_EventRunExQ.Clear();

            m_stopRequestRcvMsgRunEx = true;
            if (m_notifyThreadRcvMsgRunEx != null)
            {
                m_notifyThreadRcvMsgRunEx.Join();
                m_notifyThreadRcvMsgRunEx = null;
            }
            m_RcvMsgRunExQ.Clear();

            if (m_pLstMessages != null)
            {
                m_pLstMessages.Clear();
                m_pLstMessages = null;
            }

            if (m_pDecodeManager != null)
            {
                m_pDecodeManager = null;
            }

            QofDataID.DeleteInstance();

            if (m_pXGemProc.m_bTcpIp)
            {
                m_pXGemProc.WriteStateLog("LXGemConnectMgr", "Close() : TCP/IP Ret = 0");
            }
            else
            {
                m_pXGemProc.WriteStateLog("LXGemConnectMgr", "Close() : NO TCP/IP Ret = 0");
            }
        }

        private Int64 GetCountMessage()
        {
            Int64 nCount = 0;
            lock (m_pLstMessages)
            {
                nCount = m_pLstMessages.Count;
            }
            return nCount;
        }

        private void SetMessageById(XSecsMsg rcv_msg)
        {
            lock (m_pLstMessages)
            {
                m_pLstMessages.Add(rcv_msg);
            }
        }

        /// <summary>
        /// Removes and returns the oldest message, or null when the list is empty; an exception is
        /// swallowed and also gives null.
        /// </summary>
        private XSecsMsg GetMessageById()
        {
            int nCount = 0;
            XSecsMsg rcv_msg = null;
            try
            {
                lock (m_pLstMessages)
                {
                    nCount = m_pLstMessages.Count;
                    if (nCount > 0)
                    {
                        rcv_msg = m_pLstMessages[0];
                        m_pLstMessages.RemoveAt(0);
                    }
                }
            }
            catch (Exception)
            {}

            return rcv_msg;
        }

        /// <summary>
        /// Needs a frame at least as long as the header. Awaited acks and data replies go to the
        /// waiting sender, and all other messages go to m_pLstMessages. SetEventTrigger runs for
        /// every frame, so the decoder worker gets one pass per frame even when nothing was queued.
        /// </summary>
        private void OnReceivedThread(byte[] RcvMsg)
        {
            XSecsMsg rcv_msg = new XSecsMsg();

            int nIdx = rcv_msg.GetHeadLength();

            rcv_msg.SetHeaderBytes(RcvMsg, 0, nIdx);

            // Example: with a 20-byte header, a 120-byte frame loads 100 body bytes starting at
            // offset 20.
            int nLen = RcvMsg.Length - nIdx;
            rcv_msg.LoadStream(RcvMsg, nIdx, nLen);

            string sMsgHeaderName = rcv_msg.GetMsgName4Header();
            if (CheckReplyAck(sMsgHeaderName))
            {
                m_nReplyAck = rcv_msg.GetValue4Header();
                SetEvent(sMsgHeaderName);
            }
            else if (CheckReplyData(sMsgHeaderName))
            {
                // The data is stored only when the ack is 0; the waiter is released in either case
                // and gets the nonzero ack as its result.
                m_nReplyAck = rcv_msg.GetValue4Header();

                if (m_nReplyAck == 0)
                {
                    m_pXGemProc.m_pRecvDataManager.SetParamById(rcv_msg, sMsgHeaderName);
                }

                SetEvent(sMsgHeaderName);
            }
            else
            {
                SetMessageById(rcv_msg);
            }

            SetEventTrigger();
        }

        /// <summary>
        /// Handles as many messages as the list held when the pass began; a message that arrives
        /// during the pass waits for the pass its own frame triggers. Each message goes to the
        /// decoders in turn until one returns something other than ERROR_NOT_FOUND_MESSAGEFUNCTION;
        /// if none claims it, a line is logged.
        /// </summary>
        private void OnReceived()
        {
            int nRet = 0;
            int nMsgCnt = 0;

            XSecsMsg rcv_msg = null;

            nMsgCnt = (int)GetCountMessage();
            for (int nMsgIdx = 0; nMsgIdx < nMsgCnt; nMsgIdx++)
            {
                rcv_msg = GetMessageById();

                if (rcv_msg != null)
                {
                    XLogLib.WriteProcLog(string.Format("OnReceived msg={0}", rcv_msg.GetMsgName4Header()));
                    // The general decoder gets the first chance, then Cms, Sts, Pj, Cj and Ept; a
                    // decoder earlier in the chain that accepts a message hides it from the later
                    // ones.
                    if ((nRet = m_pDecodeManager.RecvData(rcv_msg)) == ERROR_NOT_FOUND_MESSAGEFUNCTION)
                    {
                        if ((nRet = m_pDecodeManager_Cms.RecvData(rcv_msg)) == ERROR_NOT_FOUND_MESSAGEFUNCTION)
                        {
                            if ((nRet = m_pDecodeManager_Sts.RecvData(rcv_msg)) == ERROR_NOT_FOUND_MESSAGEFUNCTION)
                            {
                                if ((nRet = m_pDecodeManager_Pj.RecvData(rcv_msg)) == ERROR_NOT_FOUND_MESSAGEFUNCTION)
                                {
                                    if ((nRet = m_pDecodeManager_Cj.RecvData(rcv_msg)) == ERROR_NOT_FOUND_MESSAGEFUNCTION)
                                    {
                                        if ((nRet = m_pDecodeManager_Ept.RecvData(rcv_msg)) == ERROR_NOT_FOUND_MESSAGEFUNCTION)
                                        {
                                            if (nRet != 0)
                                            {
                                                XLogLib.WriteProcLog(string.Format("Fail to invalid message msg={0}", rcv_msg.GetMsgName4Header()));
                                            }
                                        }
                                    }

                                }

                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Serializes the message, joins header and body into one buffer and passes it to the
        /// active transport, returning the transport's result. fWrite only decides whether the
        /// outcome is logged: a nonzero result as an error, a zero result as the sent bytes.
        /// </summary>
        public Int64 SendMsg(XSecsMsg send_msg, bool fWrite)
        {
            Int64 lRet = 0;
            byte[] buff1 = null;

            send_msg.MakeStream();

            int nHeaderLen = send_msg.GetHeadLength();
            int nMsgLen = send_msg.GetMsgLength();

            buff1 = new byte[nHeaderLen + nMsgLen];

            // The header goes at offset 0 and the body right after it: a 20-byte header and a
            // 100-byte body make a 120-byte buffer whose body starts at offset 20.
            send_msg.GetHeaderBytes(buff1, 0, nHeaderLen);
            send_msg.GetStream(buff1, nHeaderLen, nMsgLen);

            if (m_pXGemProc.m_bTcpIp)
            {
                if (m_pXSock == null)
                {
                    lRet = ERROR_INVALID_CONNECT_STATE;
                }
                else
                {
                    lRet = m_pXSock.Send(buff1);
                }
            }
            else
            {
                if (m_objXSmNet == null)
                {
                    lRet = ERROR_INVALID_CONNECT_STATE;
                }
                else
                {
                    XSmNetW.XSmNet4CS objXSmNet = (XSmNetW.XSmNet4CS)m_objXSmNet;

                    if (objXSmNet == null)
                    {
                        lRet = ERROR_INVALID_CONNECT_STATE;
                    }
                    else
                    {
                        lRet = objXSmNet.SendMsg(buff1, buff1.Length);
                    }
                }
            }

            if (fWrite)
            {
                if (lRet != 0)
                {
                    m_pXGemProc.WriteErrorLog((int)lRet, "LXGemConnectMgr", "Fail to send message = {0} \n Dump Message : {1}", lRet, buff1);
                }
                else
                {
                    m_pXGemProc.WriteSendLog("LXGemConnectMgr", buff1);
                }
            }

            return lRet;
        }

        /// <summary>
        /// Call this before sending the request, because it clears the event and records the
        /// awaited name. Called after the send, it could clear a reply that has already arrived,
        /// and WaitingForHostReply would then time out.
        /// </summary>
        public Int64 ResetRecvEvent(_eRecvMessageName waitMsgName)
        {
            Int16 ret = 0;
            m_hRcvdEvent.Reset();
            m_eRcvdMsgName = waitMsgName;

            return ret;
        }

        /// <summary>
        /// Releases the waiter only when the header name maps to the awaited name. The awaited name
        /// is reset to None first, so one reply releases one wait and later replies with the same
        /// name do nothing until the next ResetRecvEvent.
        /// </summary>
        public Int64 SetEvent(string pszMsgHeaderName)
        {
            Int16 ret = 0;
            if (m_eRcvdMsgName == GetRecvMsgName(pszMsgHeaderName))
            {
                m_eRcvdMsgName = _eRecvMessageName.None;
                m_hRcvdEvent.Set();
            }

            return ret;
        }

        /// <summary>
        /// Maps a header name to its enum value; any name not listed here gives None.
        /// </summary>
        private _eRecvMessageName GetRecvMsgName(string strRecvMessageName)
        {
            _eRecvMessageName retEvent = _eRecvMessageName.None;
            string scomp = strRecvMessageName;

            switch (scomp)
            {
                case "GEMSetECVChanged":
                    retEvent = _eRecvMessageName.GEMSetECVChanged;
                    break;
                case "GEMGetVariables":
                    retEvent = _eRecvMessageName.GEMGetVariables;
                    break;
                case "GEMSetSpecificMessage":
                    retEvent = _eRecvMessageName.GEMSetSpecificMessage;
                    break;
                case "GEMSetEventEnable":
                    retEvent = _eRecvMessageName.GEMSetEventEnable;
                    break;
                case "GEMSetAlarmEnable":
                    retEvent = _eRecvMessageName.GEMSetAlarmEnable;
                    break;
                case "GEMReqStartPolling":
                    retEvent = _eRecvMessageName.GEMReqStartPolling;
                    break;
                case "GEMReqStopPolling":
                    retEvent = _eRecvMessageName.GEMReqStopPolling;
                    break;
                case "GEMGetVariable":
                    retEvent = _eRecvMessageName.GEMGetVariable;
                    break;
                case "GEMGetVarName":
                    retEvent = _eRecvMessageName.GEMGetVarName;
                    break;
                case "CMSGetAllCarrierInfo":
                    retEvent = _eRecvMessageName.CMSGetAllCarrierInfo;
                    break;
                case "PJGetAllJobInfo":
                    retEvent = _eRecvMessageName.PJGetAllJobInfo;
                    break;
                case "CJGetAllJobInfo":
                    retEvent = _eRecvMessageName.CJGetAllJobInfo;
                    break;
                case "STSGetAllSubstrateInfo":
                    retEvent = _eRecvMessageName.STSGetAllSubstrateInfo;
                    break;
                case "GEMGetSpecificMessage":
                    retEvent = _eRecvMessageName.GEMGetSpecificMessage;
                    break;
                case "GEMGetParam2":
                    retEvent = _eRecvMessageName.GEMGetParam2;
                    break;
                case "GEMGetEventEnable":
                    retEvent = _eRecvMessageName.GEMGetEventEnable;
                    break;
                case "GEMGetAlarmEnable":
                    retEvent = _eRecvMessageName.GEMGetAlarmEnable;
                    break;
                case "GEMGetAlarmInfo":
                    retEvent = _eRecvMessageName.GEMGetAlarmInfo;
                    break;
                case "GEMGetSVInfo":
                    retEvent = _eRecvMessageName.GEMGetSVInfo;
                    break;
                case "GEMGetECVInfo":
                    retEvent = _eRecvMessageName.GEMGetECVInfo;
                    break;
                case "GetGEMObject":
                    retEvent = _eRecvMessageName.GetGEMObject;
                    break;
            }

            return retEvent;
        }

        /// <summary>
        /// Blocks up to 10000 ms. WaitOne returns true when SetEvent fired, and the stored ack is
        /// returned. On a timeout the awaited name is cleared, so a late reply no longer sets the
        /// event, and ERROR_HOST_NO_ACK_SENT is returned. The event is manual-reset, so a second
        /// call without ResetRecvEvent returns at once with the old ack.
        /// </summary>
        public Int64 WaitingForHostReply()
        {
            Int64 ret = ERROR_HOST_NO_ACK_SENT;

            bool isTimeOut = false;
            if (m_hRcvdEvent != null)
            {
                isTimeOut = m_hRcvdEvent.WaitOne(10000);

                if (isTimeOut)
                {
                    ret = m_nReplyAck;
                }
                else if (!isTimeOut)
                {
                    m_eRcvdMsgName = _eRecvMessageName.None;
                }
            }

            return ret;
        }

        /// <summary>
        /// Replies that carry only an ack value; nothing from their body is stored.
        /// </summary>
        private bool CheckReplyAck(string sCmd)
        {
            if (sCmd == "GEMSetSpecificMessage")
            {
                return true;
            }
            else if (sCmd == "GEMSetEventEnable")
            {
                return true;
            }
            else if (sCmd == "GEMSetAlarmEnable")
            {
                return true;
            }
            else if (sCmd == "GEMReqStartPolling")
            {
                return true;
            }
            else if (sCmd == "GEMReqStopPolling")
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Replies whose body carries requested data; OnReceivedThread stores the body only when
        /// the header ack is 0.
        /// </summary>
        private bool CheckReplyData(string sCmd)
        {
            if (sCmd == "GEMGetVariable")
            {
                return true;
            }

            if (sCmd == "GEMGetVarName")
            {
                return true;
            }

            if (sCmd == "CMSGetAllCarrierInfo")
            {
                return true;
            }

            if (sCmd == "PJGetAllJobInfo")
            {
                return true;
            }

            if (sCmd == "CJGetAllJobInfo")
            {
                return true;
            }

            if (sCmd == "STSGetAllSubstrateInfo")
            {
                return true;
            }
            
            if (sCmd == "GEMGetSpecificMessage")
            {
                return true;
            }
            
            if (sCmd == "GEMGetParam2")
            {
                return true;
            }
            
            if (sCmd == "GEMGetEventEnable")
            {
                return true;
            }
            
            if (sCmd == "GEMGetAlarmEnable")
            {
                return true;
            }
            
            if (sCmd == "GEMGetAlarmInfo")
            {
                return true;
            }
            
            if (sCmd == "GEMGetSVInfo")
            {
                return true;
            }
            
            if (sCmd == "GEMGetECVInfo")
            {
                return true;
            }
            
            if (sCmd == "GetGEMObject")
            {
                return true;
            }
            
            if (sCmd == "GEMGetVariables")
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Any thread may call this; the token and the Set together make the event worker run one
        /// OnReceived pass.
        /// </summary>
        public void SetEventTrigger()
        {
            lock (m_EventRunExQ)
            {
                m_EventRunExQ.Enqueue(1);
            }
            m_waitEventRunEx.Set();
        }

        /// <summary>
        /// Event worker: takes one token per loop and runs OnReceived outside the lock, so
        /// producers are not blocked while the decoders run. Extra tokens only cause passes that
        /// find the list empty.
        /// </summary>
        private void notifyEventRunEx()
        {
            bool bExecute = false;

            while (!m_stopRequestEventRunEx)
            {
                // The one second wait lets the loop recheck the stop flag even when no trigger
                // comes; queued triggers are taken without waiting.
                if (m_EventRunExQ.Count == 0)
                {
                    m_waitEventRunEx.WaitOne(1000);
                }

                bExecute = false;

                lock (m_EventRunExQ)
                {
                    if (m_EventRunExQ.Count > 0)
                    {
                        m_EventRunExQ.Dequeue();
                        bExecute = true;
                    }
                }
                
                if (bExecute)
                {
                    OnReceived();
                }
            }
        }

        /// <summary>
        /// Only queues the frame, so parsing runs on the receive worker and not on the socket's
        /// callback thread.
        /// </summary>
        public void SetRcvMsg(byte[] sRcvMsg)
        {
            lock (m_RcvMsgRunExQ)
            {
                m_RcvMsgRunExQ.Enqueue(sRcvMsg);
            }
            m_waitRcvMsgRunEx.Set();
        }

        /// <summary>
        /// Receive worker: logs each frame and parses it with OnReceivedThread, which in turn
        /// triggers the event worker. Items that are not byte arrays are dequeued and dropped.
        /// </summary>
        private void notifyRcvMsgRunEx()
        {
            object objItem = null;
            byte[] sRcvMsg = null;

            while (!m_stopRequestRcvMsgRunEx)
            {
                if (m_RcvMsgRunExQ.Count == 0)
                {
                    m_waitRcvMsgRunEx.WaitOne(1000);
                }

                objItem = null;

                lock (m_RcvMsgRunExQ)
                {
                    if (m_RcvMsgRunExQ.Count > 0)
                    {
                        objItem = m_RcvMsgRunExQ.Dequeue();
                    }
                }

                if (objItem != null && objItem is byte[])
                {
                    sRcvMsg = (byte[])objItem;
                    m_pXGemProc.WriteRecvLog(sRcvMsg);
                    OnReceivedThread(sRcvMsg);
                }
            }
        }

        /// <summary>
        /// Socket close: the same state change as XSmNet_OnDisconnected.
        /// </summary>
        public void OnClose(XNetConnect Sender)
        {
            m_pXGemProc.WriteStateLog("CXGemEventWnd", "[CONNECTION STATE] Disonnected TCP/IP");
            m_fConnected = false;
            m_pXGemProc.SetXGemState(_eXGemState.XGemState_Setup);
        }

        public void OnConnect(XNetConnect Sender)
        {
            m_pXGemProc.WriteStateLog("CXGemEventWnd", "[CONNECTION STATE] Connected TCP/IP");
            m_fConnected = true;
            m_pXGemProc.SetXGemState(_eXGemState.XGemState_Ready);

            m_pXGemProc.SendGetLicense();	// License 정보 요청
            m_pXGemProc.SendGetParam();
            m_pXGemProc.SendGetAttributeV(_eClassType.DVVAL, _eMemoryType.File);//file data
        }

        public void OnReceive(XNetConnect Sender, byte[] Msg)
        {
            SetRcvMsg(Msg);
        }
    }
}
