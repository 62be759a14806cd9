/*
 * Wraps a socket connection manager and an optional file logger in a start/stop lifecycle. Log
 * settings sit in properties and are copied into a new XSockLog on the first SetParam call when
 * EnableLog is true. That same call builds the XNetConnectMgr with the event handler and that
 * logger, and every SetParam passes address, port, active flag and buffer size to it. Start opens
 * the connection, Send forwards data once the manager exists, and Stop closes both manager and
 * logger. The class's own checks report failure as XNetError codes.
 */
using System;
using System.Net.Sockets;
using System.Collections;
using System.Windows.Forms;

namespace XGemPro_XSock
{
    class XSock
    {
        /// <summary>
        /// Set only after StartConnection returns 0, and cleared by Stop.
        /// </summary>
        private bool m_bStarted = false;
        private XSockEventHandler m_eventHandler = null;
        /// <summary>
        /// Created lazily by the first SetParam and discarded on a failed Start or on Stop. While
        /// it is null, Send returns XE_NOT_STARTED and Start returns XE_INVALID_TCP_PARAM.
        /// </summary>
        private XNetConnectMgr m_connectMgr = null;
        private XSockLog m_log = null;
        /// <summary>
        /// The default has no trailing backslash; only values assigned through the LogDir setter
        /// are normalized.
        /// </summary>
        private string m_szLogDir = System.IO.Path.Combine(Application.StartupPath, "Log");
        private string m_szPrefix = "XSock";
        private string m_szExtension = "log";
        private bool m_bDailyLog = false;
        private bool m_bUseSubdirectory = false;
        private int m_nKeepDay = 7;
        private int m_nLogTimeFormat = (int)(XSockLog.LogTimeFormat.TIME);

        private bool m_fEnableLog = false;
        /// <summary>
        /// Set once the logger has been built, so later SetParam calls on this instance never build
        /// a second one, even after Stop has closed and dropped it.
        /// </summary>
        private bool m_fStartLog = false;

        /// <summary>
        /// Static, so changing any of these applies to every XSock in the process.
        /// </summary>
        public static int ReconnectInterval = 5;
        public static int linkTestTime = 10;
        public static int linkTestTimeout = 5;
        public static int maxMesgBodyLen = 1024;

        //////////////////////////////////////////////////////////////////////////////////////
        //
        // 로그 디렉토리 이름
        public string LogDir
        {
            get
            {
                return m_szLogDir;
            }
            // Null or empty becomes ".\\", and a missing trailing backslash is added, so
            // "C:\\Logs" becomes "C:\\Logs\\". The directory is created at once. If creation
            // fails, a message box appears and the value is still kept.
            set
            {
                if (value == null || value.Length == 0)
                {
                    m_szLogDir = ".\\";
                }
                else if ((value[value.Length - 1] == '\\'))
                {
                    m_szLogDir = value;
                }
                else
                {
                    m_szLogDir = value + "\\";
                }

                try
                {
                    if (System.IO.Directory.Exists(m_szLogDir) != true)
                        System.IO.Directory.CreateDirectory(m_szLogDir);
                }
                catch (System.Exception e)
                {
                    System.Windows.Forms.MessageBox.Show("Create log directory error: " + e.ToString());
                }
            }
        }

        ////////////////////////////////////////////////////////////////////////////////////////////////
        //
        // 로그 파일 Prefix
        public string Prefix
        {
            get
            {
                return m_szPrefix;
            }
            set
            {
                m_szPrefix = value;
            }
        }

        ////////////////////////////////////////////////////////////////////////////////////////////////
        //
        // 로그 파일 Extension
        public string Extension
        {
            get
            {
                return m_szExtension;
            }
            set
            {
                m_szExtension = value;
            }
        }

        ////////////////////////////////////////////////////////////////////////////////////////////////
        //
        // 날짜별로 로그 파일 생성
        public bool DailyLog
        {
            get
            {
                return m_bDailyLog;
            }

            set
            {
                m_bDailyLog = value;
            }
        }


        ////////////////////////////////////////////////////////////////////////////////////////////////
        //
        // 로그 파일의 날짜별로 디렉토리 사용
        public bool UseSubdreictory
        {
            get
            {
                return m_bUseSubdirectory;
            }
            set
            {
                m_bUseSubdirectory = value;
            }
        }


        ////////////////////////////////////////////////////////////////////////////////////////////////
        //
        // Log Time Format
        public int LogTimeFormat
        {
            get
            {
                return m_nLogTimeFormat;
            }
            set
            {
                m_nLogTimeFormat = value;
            }
        }

        ////////////////////////////////////////////////////////////////////////////////////////////////
        //
        // KeePDay
        public int KeepDay
        {
            get
            {
                return m_nKeepDay;
            }
            set
            {
                m_nKeepDay = value;
            }
        }

        public bool EnableLog
        {
            get
            {
                return m_fEnableLog;
            }
            set
            {
                m_fEnableLog = value;
            }
        }

        /// <summary>
        /// The handler is not used here; it is passed on to the connection manager that SetParam
        /// creates.
        /// </summary>
        public XSock(XSockEventHandler eventHandler)
        {
            m_eventHandler = eventHandler;
        }

        /// <summary>
        /// Closes the logger if Stop was never called while it was open.
        /// </summary>
        ~XSock()
        {
            if (m_log != null)
            {
                m_log.Close();
                m_log = null;
            }
        }

        /// <summary>
        /// The log properties are read only here, when the logger is first built, so they must be
        /// set before the first call; later changes do not reach the existing logger. A call made
        /// after a failed Start or after Stop builds a fresh connection manager.
        /// </summary>
        public void SetParam(string szIP, int nPort, bool bActive, int nReceiveBufferSize)
        {
            if (m_connectMgr == null)
            {
                if (!m_fStartLog && m_fEnableLog)
                {
                    m_fStartLog = true;
                    m_log = new XSockLog();

                    // 로그 환경 설정
                    m_log.LogInfo.Prefix = Prefix;
                    m_log.LogInfo.Extension = Extension;
                    m_log.LogInfo.DailyLog = DailyLog;
                    m_log.LogInfo.LogDir = LogDir;
                    m_log.LogInfo.UseSubdreictory = UseSubdreictory;
                    m_log.LogInfo.LogTimeFormat = LogTimeFormat;
                    m_log.LogInfo.KeepDay = KeepDay;

                    m_log.LogInfo.AddLogTarget(XSockLogTarget.DEBUG, true);

                    m_log.Initialize();

                    SetXLog(String.Format("XNet Init================================================================================="));
                }

                // m_log is null when logging is disabled, and the manager receives it that way.
                m_connectMgr = new XNetConnectMgr(m_eventHandler, m_log);
            }

            m_connectMgr.SetParam(szIP, nPort, bActive, nReceiveBufferSize);
        }

        /// <summary>
        /// Requires only that SetParam has run, not Start; the manager's own return code is passed
        /// through.
        /// </summary>
        public int Send(string msg)
        {
            if (m_connectMgr == null)
                return XNetError.XE_NOT_STARTED;

            return m_connectMgr.Send(msg);
        }

        public int Send(byte[] msg)
        {
            if (m_connectMgr == null)
                return XNetError.XE_NOT_STARTED;

            return m_connectMgr.Send(msg);
        }

        public int Send(string msg, string ip, int port)
        {
            if (m_connectMgr == null)
                return XNetError.XE_NOT_STARTED;

            return m_connectMgr.Send(msg, ip, port);
        }

        ////////////////////////////////////////////////////////////////////////////////////////////////
        //
        // 연결 시작
        public int Start()
        {
            int nResult = 0;
            

            if (m_bStarted)
            {
                SetXLog(String.Format("XSock::Start() XNet was already started"));

                return XNetError.XE_ALREADY_STARTED;
            }

            if (m_connectMgr == null)
            {
                SetXLog(String.Format("XSock::Start() XNet Error[XE_INVALID_TCP_PARAM]"));

                return XNetError.XE_INVALID_TCP_PARAM;
            }

            nResult = m_connectMgr.StartConnection();
            if (nResult != 0) // 연결 종료
            {
                SetXLog(String.Format("XSock::Start() XNet start fail"));

                m_connectMgr.Close();
                m_connectMgr = null;

                return nResult;
            }

            SetXLog(String.Format("XSock::Start() XNet start ok"));

            m_bStarted = true;

            return nResult;
        }

        ////////////////////////////////////////////////////////////////////////////////////////////////
        //
        // 연결 종료
        public void Stop()
        {
            if (m_bStarted != true)
                return;

            SetXLog(String.Format("XSock::Stop() XNet stop"));

            m_connectMgr.Close();
            m_connectMgr = null;

            m_bStarted = false;

            if (m_log != null)
            {
                m_log.Close();
                m_log = null;
            }
        }


        /// <summary>
        /// Writes one DEBUG entry as a StartLog/EndLog pair; it does nothing when no logger exists.
        /// </summary>
        private void SetXLog(string log)
        {
            if (m_log != null)
            {
                m_log.StartLog(XSockLogTarget.DEBUG, log);
                m_log.EndLog();
            }
        }

        /// <summary>
        /// The first string opens an ALARM entry, middle strings are appended, and the last string
        /// is appended before the entry is closed. An empty list writes nothing.
        /// </summary>
        private void SetXLog(ArrayList lstLog)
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
