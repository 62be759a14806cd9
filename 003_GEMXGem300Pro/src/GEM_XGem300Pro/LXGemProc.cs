/*
 * Manages one link to the engine and the item objects that carry message values between the caller
 * and that link. Initialize reads the settings file, opens the log, takes the application mutex
 * and events, may launch the engine, builds m_pGemConnectMgr and starts the RunEx background
 * thread. Start and Stop connect and disconnect, and Close undoes Initialize so it can run again.
 * Set*Item calls push typed LComplex items onto an object's queue in m_pComplexList, and Get*Item
 * calls and MakeXValue pop them from the front, so values come out in the order they went in.
 * Set*Item and Get*Item calls work only in the Execute state, and failures are logged whatever the
 * debug-log flag says.
 */
using System;
using System.IO;
using System.Threading;
using XGemPro_XIniFile;
using XSecsMsg_C40_02;

namespace GEM_XGem300Pro
{
    /// <summary>
    /// The library's processor: it keeps the settings read by Initialize, the link to the engine
    /// (m_pGemConnectMgr, made by Initialize and released by Close), the item objects, the data
    /// received in replies, and the logs. Calls that talk to the engine need the Execute state,
    /// which the engine reports after the link is up.
    /// </summary>
    partial class LXGemProc
    {
        //-------------------------------------------
        // Core
        //-------------------------------------------
        #region|Core|

        private const string SECTION_XGEM = "XGem";
        /// <summary>
        /// Section names in the settings file: Initialize reads the link keys (IP, Port, paths,
        /// engine name) under the first and the log keys under this one.
        /// </summary>
        private const string SECTION_LOG = "Log";

        /// <summary>
        /// Engine control object given to the constructor; Initialize uses it for the registry
        /// lookup and RunProcess, passes it to the link object, and Close uses it for QuitProcess.
        /// </summary>
        private XGem300ProNet m_pXGemCtrl;
        /// <summary>
        /// Changed only through SetXGemState, so each transition can be logged; Set*Item and
        /// Get*Item compare it with Execute before touching any queue.
        /// </summary>
        private _eXGemState m_eXGemState;

        /// <summary>
        /// Null means "not initialized": Initialize refuses to run while it is set, and Start, Stop
        /// and Close refuse to run while it is null.
        /// </summary>
        public LXGemConnectMgr m_pGemConnectMgr;
        /// <summary>
        /// These helpers are made once in the constructor and kept across Close and Initialize; the
        /// first three get this processor so they can reach its state and logs.
        /// </summary>
        public LRecvDataManager m_pRecvDataManager;
        public LComplexList m_pComplexList;
        public LDataManager m_pDataMan;
        public LMessageManager m_pMessageManager;
        public LGEMParamManager m_pGEMParamManager;

        /// <summary>
        /// Taken by CreateMutex4XGemApp with the full settings path; Close closes it and sets it to
        /// null.
        /// </summary>
        private Mutex m_hMutexApp;
        /// <summary>
        /// Native handles from CreateProcessCheckEvent; IntPtr.Zero marks an absent handle, and
        /// Close closes only nonzero ones before zeroing all three.
        /// </summary>
        private IntPtr m_hEventProcessStarted;
        private IntPtr m_hEventSucceeded;
        private IntPtr m_hEventFailed;

        /// <summary>
        /// Passes of the RunEx loop, about one a second; item objects are stamped with it.
        /// </summary>
        private int m_nTickCount;
        /// <summary>
        /// Stop request for the RunEx thread; Initialize clears it before starting the thread and
        /// Close sets it before signalling m_waitEventRunEx.
        /// </summary>
        private bool m_stopRequestRunEx;
        /// <summary>
        /// Signalled by Close so a RunEx pass that is waiting on it wakes at once and can see the
        /// stop request, instead of sleeping until its wait ends.
        /// </summary>
        private AutoResetEvent m_waitEventRunEx = new AutoResetEvent(false);
        private Thread m_threadRunEx;

        /// <summary>
        /// Full path of the settings file; it keys the mutex, the events and the engine process,
        /// and its folder is the base for relative paths read from the file.
        /// </summary>
        private string m_szCfgPath = "";
        /// <summary>
        /// Unless the file gives VarPath, Initialize sets this to the resolved project path.
        /// </summary>
        public string m_szVarPath = "";
        private string m_bstrValue;

        // Link settings (section [XGem] of the settings file).
        private string m_szIP = "127.0.0.1";
        /// <summary>
        /// Defaults like this one stay in force for any key missing from the settings file, since
        /// each read falls back to the field's current value.
        /// </summary>
        private long m_nPort = 7000;
        private bool m_bActive = true;
        public bool m_bTcpIp = true;
        public int m_nReceiveBufferSize = 100000;
        public string m_szProjectPath = "";
        public _eOpMode m_eOpMode = _eOpMode.XGem;
        public string m_szProcessName = "";

        // Log options (section [Log], GEMSetLogOption, GEMEnableLog).
        public string m_sLogDirectory = "Log";
        private string m_sLogPrefix = "XGem";
        private string m_sLogExtension = "log";
        /// <summary>
        /// Passed to the log library as KeepDay through MakeLogCfg, together with the other log
        /// options below.
        /// </summary>
        public long m_nLogKeepDay = 30;
        public bool m_bLogMakeDailyLog = true;
        private bool m_bLogMakeSubDirectory = false;
        /// <summary>
        /// Gates the state, debug, send and receive logs; error logs do not check it.
        /// </summary>
        public bool m_bEnableDebugLog = false;

        /// <summary>
        /// Only builds the helpers and sets the state to Init; no file, log, mutex or engine is
        /// touched until Initialize.
        /// </summary>
        public LXGemProc(XGem300ProNet pXGemCtrl)
        {
            m_pXGemCtrl = pXGemCtrl;
            m_eXGemState = _eXGemState.XGemState_Init;

            m_pRecvDataManager = new LRecvDataManager(this);
            m_pComplexList = new LComplexList(this);
            m_pDataMan = new LDataManager(this);
            m_pMessageManager = new LMessageManager();
            // The message manager's interval is set once here from Global.TIME_OUT and is not
            // changed by Initialize or Close.
            m_pMessageManager.SetInterval(Global.TIME_OUT);
            m_pGEMParamManager = new LGEMParamManager();
        }

        public _eXGemState GetXGemState()
        {
            return m_eXGemState;
        }

        /// <summary>
        /// Logs before assigning, so the line shows the old and the new state, for example "Setup
        /// -&gt; Idle"; it is written only while m_bEnableDebugLog is true.
        /// </summary>
        public void SetXGemState(_eXGemState eState)
        {
            WriteStateLog("LXGemProc", "XGem state {0} -> {1}", m_eXGemState, eState);
            m_eXGemState = eState;
        }

        /// <summary>
        /// Reads the settings file sCfg, opens the log, takes the application mutex and the
        /// process-check events, starts the engine when an engine executable is configured, and
        /// makes the link object; Start then connects. Returns 0, -10025 when already initialized,
        /// -10012 when the file cannot be read, -10030/-10033/-10034 when the mutex, the events or
        /// the engine cannot be had, or the link's own error.
        /// </summary>
        public long Initialize(string sCfg)
        {
            long lRet = 0;
            XIniFile pIni = new XIniFile();

            // Returning here happens before the file is opened, so the current settings, link and
            // thread stay exactly as they are.
            if (m_pGemConnectMgr != null)
            {
                WriteErrorLog(Global.EHI_ALREADY_INITIALIZED, "LXGemProc", "[Error] Already initialized.(Func:{0}).", "Initialize");
                return Global.EHI_ALREADY_INITIALIZED;
            }
            // When the file cannot be opened no field has been changed yet, and the log has not
            // been (re)opened by this call.
            if (!pIni.Open(sCfg))
            {
                WriteErrorLog(Global.EHI_READ_CONFIG, "LXGemProc", "[Error] Can't read the configuration file({0}).(Func:{1}).", sCfg, "Initialize");
                return Global.EHI_READ_CONFIG;
            }

            // For example sCfg "cfg\a.ini" with working folder C:\app gives m_szCfgPath
            // C:\app\cfg\a.ini and szCfgDir C:\app\cfg.
            m_szCfgPath = Path.GetFullPath(sCfg);
            string szCfgDir = Path.GetDirectoryName(m_szCfgPath);

            // Each read passes the field's current value as default, so values given earlier
            // through SetIP, SetPort or SetActive survive a file that lacks those keys.
            m_szIP = pIni.ReadString(SECTION_XGEM, "IP", m_szIP);
            // The default is cast to uint for ReadInteger; the result is widened back into the
            // long field.
            m_nPort = pIni.ReadInteger(SECTION_XGEM, "Port", (uint)m_nPort);
            m_bActive = pIni.ReadBool(SECTION_XGEM, "Active", m_bActive);
            m_bTcpIp = pIni.ReadBool(SECTION_XGEM, "TcpIp", m_bTcpIp);
            m_nReceiveBufferSize = pIni.ReadInteger(SECTION_XGEM, "ReceiveBufferSize", (uint)m_nReceiveBufferSize);
            // ProjectPath "." resolves to the settings folder itself; with szCfgDir C:\app\cfg,
            // "..\Project" gives C:\app\Project, and an absolute path is kept as written because
            // Path.Combine returns it unchanged.
            m_szProjectPath = FullPath(szCfgDir, pIni.ReadString(SECTION_XGEM, "ProjectPath", "."));
            // VarPath defaults to the already resolved project path, so resolving it again against
            // szCfgDir leaves it unchanged.
            m_szVarPath = FullPath(szCfgDir, pIni.ReadString(SECTION_XGEM, "VarPath", m_szProjectPath));
            m_szProcessName = pIni.ReadString(SECTION_XGEM, "ProcessName", "");

            // On the first call "Log" becomes C:\app\cfg\Log for the example above; on later calls
            // the field already holds a full path, which Combine keeps.
            m_sLogDirectory = FullPath(szCfgDir, pIni.ReadString(SECTION_LOG, "Directory", m_sLogDirectory));
            m_sLogPrefix = pIni.ReadString(SECTION_LOG, "Prefix", m_sLogPrefix);
            m_sLogExtension = pIni.ReadString(SECTION_LOG, "Extension", m_sLogExtension);
            m_nLogKeepDay = pIni.ReadInteger(SECTION_LOG, "KeepDay", (uint)m_nLogKeepDay);
            m_bLogMakeDailyLog = pIni.ReadBool(SECTION_LOG, "DailyLog", m_bLogMakeDailyLog);
            m_bLogMakeSubDirectory = pIni.ReadBool(SECTION_LOG, "SubDirectory", m_bLogMakeSubDirectory);
            // Read before the log is opened, so EnableLog in the file decides whether the
            // Initialize line below is written at all.
            m_bEnableDebugLog = pIni.ReadBool(SECTION_LOG, "EnableLog", m_bEnableDebugLog);
            pIni.Close();

            // The log is opened only after every key is read, so the file's Directory, Prefix,
            // KeepDay and flags apply from the first line.
            XLogLib.InitializeLog(MakeLogCfg());
            WriteStateLog("LXGemProc", "Initialize({0}) : IP={1}, Port={2}, Active={3}, TcpIp={4}", m_szCfgPath, m_szIP, m_nPort, m_bActive, m_bTcpIp);

            // The three steps run in a chain: each runs only if the one before succeeded, and lRet
            // keeps the first failure code.
            if (CreateMutex4XGemApp(m_szCfgPath) != 0)
            {
                lRet = Global.EHI_CREATE_MUTEX;
            }
            else if (!CreateProcessCheckEvent(m_szCfgPath))
            {
                lRet = Global.EHI_CREATE_EVENT;
            }
            else
            {
                // The engine executable comes from the registry, else from the settings file; with
                // neither, the engine is expected to be running already.
                if (!m_pXGemCtrl.ReadXGemInfoFromRegistry() && m_szProcessName.Length > 0)
                {
                    // Reached only when the registry read fails and a name was given; a relative
                    // name then resolves against the settings folder, while after a successful
                    // registry read the name stays as the file gave it.
                    m_szProcessName = FullPath(szCfgDir, m_szProcessName);
                }
                // An empty name means no engine is launched here; a name that is used is also what
                // Close passes to QuitProcess.
                if (m_szProcessName.Length > 0 && m_pXGemCtrl.RunProcess(m_szProcessName, m_szCfgPath, null) != 0)
                {
                    lRet = Global.EHI_START_XGEM_PROCESS;
                }
            }

            if (lRet == 0)
            {
                // The data manager is set up only after the mutex, events and engine start
                // succeeded; Close calls its Terminate.
                m_pDataMan.Initialize();
                m_pGemConnectMgr = new LXGemConnectMgr(m_pXGemCtrl, this);
                // If the link object's own Initialize fails, its code becomes the result of this
                // call.
                lRet = m_pGemConnectMgr.Initialize();
                if (lRet != 0)
                {
                    // Terminating and clearing the failed link leaves m_pGemConnectMgr null, so a
                    // later Initialize is not refused as "already initialized".
                    m_pGemConnectMgr.Terminate();
                    m_pGemConnectMgr = null;
                }
            }

            if (lRet == 0)
            {
                // An earlier Close leaves the stop flag set, so it must be cleared before a new
                // RunEx thread starts or the loop would see the old request.
                m_stopRequestRunEx = false;
                m_threadRunEx = new Thread(new ThreadStart(RunEx));
                // A background thread does not keep the process alive if the caller exits without
                // Close.
                m_threadRunEx.IsBackground = true;
                m_threadRunEx.Start();

                // Idle is set only on full success; after a failure the state stays as it was,
                // normally Init.
                SetXGemState(_eXGemState.XGemState_Idle);
                WriteStateLog("LXGemProc", "Success to Initialize = {0}", lRet);
            }
            else
            {
                // The long code is narrowed to int for the alarm log.
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to Initialize = {0}", lRet);
            }
            return lRet;
        }

        /// <summary>
        /// Connects to the engine with the current settings; the state goes Setup, then Ready once
        /// the link is up.
        /// </summary>
        public long Start()
        {
            long lRet = 0;

            // Without Initialize the state is left untouched and only the error is logged.
            if (m_pGemConnectMgr == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                // Setup is entered before the link starts so the transition is logged; on failure
                // the state returns to Idle.
                SetXGemState(_eXGemState.XGemState_Setup);
                lRet = m_pGemConnectMgr.Start();
                if (lRet != 0)
                {
                    SetXGemState(_eXGemState.XGemState_Idle);
                }
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to Start = {0}", lRet);
            else
                WriteStateLog("LXGemProc", "Success to Start = {0}", lRet);
            return lRet;
        }

        /// <summary>
        /// Stops the link; the state is set to Idle after the link's Stop returns, whether or not
        /// that Stop succeeded.
        /// </summary>
        public long Stop()
        {
            long lRet = 0;

            if (m_pGemConnectMgr == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                // The link's result is returned as is, but the state change below happens in both
                // cases.
                lRet = m_pGemConnectMgr.Stop();
                SetXGemState(_eXGemState.XGemState_Idle);
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to Stop = {0}", lRet);
            else
                WriteStateLog("LXGemProc", "Success to Stop = {0}", lRet);
            return lRet;
        }

        /// <summary>
        /// Releases the link, the timeout loop, the events and the mutex, asks a started engine to
        /// quit, and closes the log; Initialize may follow again.
        /// </summary>
        public long Close()
        {
            // Close without Initialize, or a second Close, returns here without closing the log or
            // touching any handle.
            if (m_pGemConnectMgr == null)
            {
                WriteErrorLog(Global.EHI_NOT_INITIALIZED, "LXGemProc", "Fail to Close = {0}", Global.EHI_NOT_INITIALIZED);
                return Global.EHI_NOT_INITIALIZED;
            }

            // The flag is set before the event is signalled so the woken loop sees the request;
            // the thread is stopped before the link is released.
            m_stopRequestRunEx = true;
            m_waitEventRunEx.Set();
            // Join is skipped when Close runs on the RunEx thread itself, since a thread that
            // waits for its own end never returns.
            if (m_threadRunEx != null && m_threadRunEx != Thread.CurrentThread)
            {
                m_threadRunEx.Join();
            }
            m_threadRunEx = null;

            // The link is released and cleared, which marks the processor as not initialized for
            // Initialize, Start and Stop.
            m_pGemConnectMgr.Terminate();
            m_pGemConnectMgr = null;
            m_pDataMan.Terminate();

            // Only a configured engine name leads to QuitProcess, called with the same name and
            // settings path as RunProcess used.
            if (m_szProcessName.Length > 0)
            {
                m_pXGemCtrl.QuitProcess(m_szProcessName, m_szCfgPath);
            }
            // Each handle is closed once, and zero handles from a failed Initialize are skipped.
            foreach (IntPtr hEvent in new IntPtr[] { m_hEventProcessStarted, m_hEventSucceeded, m_hEventFailed })
            {
                if (hEvent != IntPtr.Zero) Win32.CloseHandle(hEvent);
            }
            // Zeroing the handles lets the next Initialize start from a clean set.
            m_hEventProcessStarted = m_hEventSucceeded = m_hEventFailed = IntPtr.Zero;
            // The mutex is closed and cleared, so a later Initialize can take it again for the
            // same settings path.
            if (m_hMutexApp != null)
            {
                m_hMutexApp.Close();
                m_hMutexApp = null;
            }

            // The final state line is written before TerminateLog so it still reaches the log.
            SetXGemState(_eXGemState.XGemState_Init);
            WriteStateLog("LXGemProc", "Success to Close = {0}", 0);
            XLogLib.TerminateLog();
            return 0;
        }

        public string GetIP()
        {
            return m_szIP;
        }

        /// <summary>
        /// Only the field changes; a later Initialize keeps this value when the settings file has
        /// no IP key.
        /// </summary>
        public void SetIP(string sIP)
        {
            m_szIP = sIP;
        }

        public long GetPort()
        {
            return m_nPort;
        }

        public void SetPort(long nPort)
        {
            m_nPort = nPort;
        }

        public bool GetActive()
        {
            return m_bActive;
        }

        public void SetActive(bool bActive)
        {
            m_bActive = bActive;
        }

        /// <summary>
        /// The int buffer size is widened to long for the caller.
        /// </summary>
        public long GetRecvBufferSize()
        {
            return m_nReceiveBufferSize;
        }

        /// <summary>
        /// Turns the state, debug, send and receive logs on (nonzero) or off; errors are always
        /// logged.
        /// </summary>
        public long GEMEnableLog(long bEnabled)
        {
            // Any nonzero value enables, for example 2 gives true; the line below is written only
            // when logging was just enabled.
            m_bEnableDebugLog = bEnabled != 0;
            WriteStateLog("LXGemProc", "GEMEnableLog({0})", bEnabled);
            return 0;
        }

        /// <summary>
        /// Sets where and how the log files are written and reopens the log with it; a later
        /// Initialize takes the options of its settings file again.
        /// </summary>
        public long GEMSetLogOption(string sDirectory, string sPrefix, string sExtension, long nKeepDay, long bMakeDailyLog, long bMakeSubDirectory)
        {
            // The directory is resolved against the process's working folder, not the settings
            // folder that Initialize uses.
            m_sLogDirectory = Path.GetFullPath(sDirectory);
            m_sLogPrefix = sPrefix;
            m_sLogExtension = sExtension;
            m_nLogKeepDay = nKeepDay;
            // Both flags follow the same rule: any nonzero value means true.
            m_bLogMakeDailyLog = bMakeDailyLog != 0;
            m_bLogMakeSubDirectory = bMakeSubDirectory != 0;

            // The log is closed and reopened so the new options take effect at once.
            XLogLib.TerminateLog();
            XLogLib.InitializeLog(MakeLogCfg());
            // MakeLogCfg is called again only to write the new option text into the reopened log.
            WriteStateLog("LXGemProc", "GEMSetLogOption : {0}", MakeLogCfg());
            return 0;
        }

        /// <summary>
        /// Options of the log library, as "Key=Value" pairs joined by ';'.
        /// </summary>
        private string MakeLogCfg()
        {
            // With the defaults, before any Initialize, this gives
            // "Directory=Log;Prefix=XGem;Extension=log;KeepDay=30;DailyLog=1;SubDirectory=0"; the
            // two flags are written as 1 or 0.
            return string.Format("Directory={0};Prefix={1};Extension={2};KeepDay={3};DailyLog={4};SubDirectory={5}",
                                 m_sLogDirectory, m_sLogPrefix, m_sLogExtension, m_nLogKeepDay,
                                 m_bLogMakeDailyLog ? 1 : 0, m_bLogMakeSubDirectory ? 1 : 0);
        }

        /// <summary>
        /// Combine keeps an absolute szPath as it is, and GetFullPath folds "." and ".." into the
        /// result; for example "C:\app\cfg" and "..\Log" give C:\app\Log.
        /// </summary>
        private static string FullPath(string szBaseDir, string szPath)
        {
            return Path.GetFullPath(Path.Combine(szBaseDir, szPath));
        }

        /// <summary>
        /// With no arguments the format text is used verbatim, so text holding braces does not
        /// reach string.Format; for example "LXGemProc", "Start = {0}", {5} gives "[LXGemProc]
        /// Start = 5".
        /// </summary>
        private static string FormatLog(string sKey, string sFormat, object[] args)
        {
            string sText = (args == null || args.Length == 0) ? sFormat : string.Format(sFormat, args);
            return string.Format("[{0}] {1}", sKey, sText);
        }

        /// <summary>
        /// Written whatever m_bEnableDebugLog says, with the error code passed to the alarm log
        /// beside the text.
        /// </summary>
        public void WriteErrorLog(int nErrorCode, string sKey, string sFormat, params object[] args)
        {
            XLogLib.WriteAlarmLog(nErrorCode, FormatLog(sKey, sFormat, args));
        }

        /// <summary>
        /// Skipped entirely, with no formatting cost, while the debug flag is off.
        /// </summary>
        public void WriteStateLog(string sKey, string sFormat, params object[] args)
        {
            if (m_bEnableDebugLog)
            {
                XLogLib.WriteProcLog(FormatLog(sKey, sFormat, args));
            }
        }

        /// <summary>
        /// Unlike the other writers, the key is passed to the log library separately instead of
        /// being put in brackets before the text.
        /// </summary>
        public void WriteDebugLog(string sKey, string sFormat, params object[] args)
        {
            if (m_bEnableDebugLog)
            {
                XLogLib.WriteDebugLog(sKey, (args == null || args.Length == 0) ? sFormat : string.Format(sFormat, args));
            }
        }

        /// <summary>
        /// A null message is ignored; otherwise the whole array length is logged.
        /// </summary>
        public void WriteRecvLog(byte[] pbMsg)
        {
            if (m_bEnableDebugLog && pbMsg != null)
            {
                XLogLib.WriteRecvLog(pbMsg, pbMsg.Length);
            }
        }

        public void WriteSendLog(string sKey, byte[] pbMsg)
        {
            if (m_bEnableDebugLog && pbMsg != null)
            {
                XLogLib.WriteSendLog(pbMsg, pbMsg.Length);
            }
        }

        /// <summary>
        /// Asks the engine for its licence; the reply is handled by LDecodeManager.
        /// </summary>
        public long SendGetLicense()
        {
            long lRet = 0;
            // A new encoder and message are made on each call, so no message is shared between
            // sends.
            LEncodeManager pEncoder = new LEncodeManager();
            XSecsMsg pMsg = new XSecsMsg();

            // The message is sent only if it was built; a nonzero result skips the send and is
            // returned directly.
            lRet = pEncoder.MakeGem_GEMGetLicense(ref pMsg);
            if (lRet == 0)
            {
                // A zero result means only that the request went out; the licence arrives later in
                // a reply.
                lRet = m_pGemConnectMgr.SendMsg(pMsg, true);
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to send SendGetLicense = {0}", lRet);
            else
                WriteStateLog("LXGemProc", "Success to send SendGetLicense = {0}", lRet);
            return lRet;
        }

        /// <summary>
        /// Asks the engine for all its parameters; the reply fills m_pGEMParamManager.
        /// </summary>
        public long SendGetParam()
        {
            long lRet = 0;
            LEncodeManager pEncoder = new LEncodeManager();
            XSecsMsg pMsg = new XSecsMsg();

            // Same pattern as SendGetLicense: build first, send only on success, return the first
            // failure.
            lRet = pEncoder.MakeGem_GEMGetParam(ref pMsg);
            if (lRet == 0)
            {
                lRet = m_pGemConnectMgr.SendMsg(pMsg, true);
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to send SendGetParam = {0}", lRet);
            else
                WriteStateLog("LXGemProc", "Success to send SendGetParam = {0}", lRet);
            return lRet;
        }

        /// <summary>
        /// Builds pValue from the items queued under nObjectID, taking them off the queue: the
        /// first item is the value, and a list takes as many following items as its count. An
        /// object with no items gives an empty value (XITEM_NONE). Returns 0, -10008 for an unknown
        /// object, -10015 when a list is missing items, or -10013 for an item of unknown type.
        /// </summary>
        public long MakeXValue(ref XValue pValue, long nObjectID)
        {
            long lRet = 0;
            // Unlike Set*Item and Get*Item, this does not check the Execute state.
            LComplexQueue pcConQueue = m_pComplexList.GetObjectById(nObjectID);

            // pValue is replaced before any check, so the caller gets a new, non-null XValue even
            // when an error is returned.
            pValue = new XValue();
            if (pcConQueue == null)
            {
                WriteErrorLog(Global.EHI_NOW_NOTCONNECTED_WITH_XGEM, "LXGemProc", "[Error] ObjectID({0}) can't founded.(Func:{1}).", nObjectID, "MakeXValue");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if (pcConQueue.GetCount() > 0)
            {
                lRet = MakeXValueItem(pcConQueue, pValue);
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to make XValue of ObjectID({0}) = {1}", nObjectID, lRet);
            return lRet;
        }

        /// <summary>
        /// Pops one item and, for a list, recurses once per element, so the queue must hold a list
        /// header followed by its elements depth-first. For example [LIST 2, LIST 1, U1 {7}, F8
        /// {1.5}] gives a list whose first child is a list holding U1 {7} and whose second child is
        /// F8 {1.5}.
        /// </summary>
        private long MakeXValueItem(LComplexQueue pcConQueue, XValue pValue)
        {
            LComplex pcItem = new LComplex();

            // A negative Pop result means the queue ran out; for a list that promised three
            // elements but had two, the items already popped are gone and pValue holds the partial
            // tree.
            if (pcConQueue.Pop(ref pcItem) < 0)
            {
                return Global.EHI_ITEMS_NOT_FOUND;
            }

            switch (pcItem.GetMethodType())
            {
                case _MethodType.LIST:
                    // The list type is set before the children are added; a list header with count
                    // 0 gives an empty list.
                    pValue.SetList();
                    for (int i = 0; i < pcItem.GetListCount(); i++)
                    {
                        XValue pChild = new XValue();
                        // The first child error stops the loop, and that code travels up through
                        // every enclosing list.
                        long lRet = MakeXValueItem(pcConQueue, pChild);
                        if (lRet != 0)
                        {
                            return lRet;
                        }
                        pValue.AddChild(pChild);
                    }
                    break;
                // A string item becomes an ASCII item.
                case _MethodType.STRING: pValue.SetValue(XItemType.XITEM_ASCII, pcItem.GetStringValue()); break;
                // Bool items are stored as a byte array and passed on in that form.
                case _MethodType.BOOL: pValue.SetValue(XItemType.XITEM_BOOL, pcItem.GetBoolArrayValue()); break;
                case _MethodType.BINARY: pValue.SetValue(XItemType.XITEM_BINARY, pcItem.GetBinaryArrayValue()); break;
                case _MethodType.I1: pValue.SetValue(XItemType.XITEM_I1, pcItem.GetI1ArrayValue()); break;
                case _MethodType.I2: pValue.SetValue(XItemType.XITEM_I2, pcItem.GetI2ArrayValue()); break;
                case _MethodType.I4: pValue.SetValue(XItemType.XITEM_I4, pcItem.GetI4ArrayValue()); break;
                case _MethodType.I8: pValue.SetValue(XItemType.XITEM_I8, pcItem.GetI8ArrayValue()); break;
                case _MethodType.U1: pValue.SetValue(XItemType.XITEM_U1, pcItem.GetU1ArrayValue()); break;
                case _MethodType.U2: pValue.SetValue(XItemType.XITEM_U2, pcItem.GetU2ArrayValue()); break;
                case _MethodType.U4: pValue.SetValue(XItemType.XITEM_U4, pcItem.GetU4ArrayValue()); break;
                case _MethodType.U8: pValue.SetValue(XItemType.XITEM_U8, pcItem.GetU8ArrayValue()); break;
                case _MethodType.F4: pValue.SetValue(XItemType.XITEM_F4, pcItem.GetF4ArrayValue()); break;
                case _MethodType.F8: pValue.SetValue(XItemType.XITEM_F8, pcItem.GetF8ArrayValue()); break;
                // Any other method type ends the build with an error; items after it stay in the
                // queue.
                default: return Global.EHI_INVALID_XVALUE;
            }
            return 0;
        }

        /// <summary>
        /// Removes the item object nObjectID with whatever it still holds; 0, or -10014 when there
        /// is no such object.
        /// </summary>
        public long DeleteComplexListById(long nObjectID)
        {
            long lRet = 0;

            // The object id is passed straight to the list, which reports false when no such
            // object exists.
            if (!m_pComplexList.DeleteObjectById(nObjectID))
            {
                lRet = Global.EHI_FAIL_DELETE_COMPLEXLIST;
                WriteErrorLog((int)lRet, "LXGemProc", "[Error] ObjectID({0}) can't founded.(Func:{1}).", nObjectID, "DeleteComplexListById");
            }
            return lRet;
        }

        #endregion

        //-------------------------------------------
        // SECS-II
        //-------------------------------------------
        #region|SECS-II|

        public long SetInt2Item(long nObjectID, short[] pnValue)
        {
            // Appends one I2 array item to the end of object nObjectID's queue. The checks run in
            // order (Execute state, object exists, array not null, at most 0xFFFFFF elements) and
            // the first one that fails decides the code. An empty array passes and queues an item
            // with count 0.
            long nErrorCode = 0;
            LComplexQueue pcConQueue;
            LComplex pcItem;

            // Get Current  State
            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "SetI2", });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( ( pcConQueue = m_pComplexList.GetObjectById( nObjectID ) ) == null) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "SetI2" });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( pnValue == null || pnValue.Length < 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] Item Count of ObjectID({0}) < 0.(Func:{1}).", new object[] { nObjectID, "SetI2" });

                nErrorCode = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else if( pnValue.Length > 0xFFFFFF ) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] max item size(0xffffff) is exceeded({0}).(Func:{1}).", new object[] { pnValue.Length, "SetI2" });

                nErrorCode = Global.EHI_EXCEED_MAX_ITEM_SIZE;
            }
            else {
                pcItem = new LComplex();
                pcItem.SetObjectId( nObjectID );
                // The element count is taken from the array length.
                pcItem.SetArrayCount( pnValue.Length );
                pcItem.SetI2ArrayValue( pnValue );
                pcItem.SetMethodType( _MethodType.I2 );

                // The queue is stamped with the id and the current RunEx pass count on each push,
                // so every added item refreshes its tick count.
                pcConQueue.SetId(nObjectID);
                pcConQueue.SetTickCount( m_nTickCount );
                pcConQueue.Push( pcItem );
                 
            }

            if(nErrorCode != 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to set SetI2 = {0}", new object[] { nErrorCode });
            }
            else {
                WriteStateLog("LXGemProc", "Success to set SetI2 = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }


        /// <summary>
        /// Same checks and queueing as SetInt2Item, for an int array stored as an I4 item.
        /// </summary>
        public long SetInt4Item(long nObjectID, int[] plValue)
        {
            long nErrorCode = 0;
            LComplexQueue pcConQueue;
            LComplex pcItem;

            // Get Current  State
            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "SetI4", });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( ( pcConQueue = m_pComplexList.GetObjectById( nObjectID ) ) == null) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "SetI4" });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( plValue == null || plValue.Length < 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] Item Count of ObjectID({0}) < 0.(Func:{1}).", new object[] { nObjectID, "SetI4" });

                nErrorCode = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else if( plValue.Length > 0xFFFFFF ) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] max item size(0xffffff) is exceeded({0}).(Func:{1}).", new object[] { plValue.Length, "SetI4" });

                nErrorCode = Global.EHI_EXCEED_MAX_ITEM_SIZE;
            }
            else {
                pcItem = new LComplex();
                pcItem.SetObjectId( nObjectID );
                pcItem.SetArrayCount( plValue.Length );
                // The array is handed to the item as is; the method type set next decides which
                // Get*Item call or MakeXValue branch can read it.
                pcItem.SetI4ArrayValue( plValue );
                pcItem.SetMethodType( _MethodType.I4 );

                pcConQueue.SetId(nObjectID);
                pcConQueue.SetTickCount( m_nTickCount );
                pcConQueue.Push( pcItem );
            }

            if(nErrorCode != 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to set SetI4 = {0}", new object[] { nErrorCode });
            }
            else {
                WriteStateLog("LXGemProc", "Success to set SetI4 = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }


        /// <summary>
        /// Same checks and queueing as SetInt2Item, for a long array stored as an I8 item.
        /// </summary>
        public long SetInt8Item(long nObjectID, long[] plValue)
        {
            long nErrorCode = 0;
            LComplexQueue pcConQueue;
            LComplex pcItem;

            // Get Current  State
            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "SetI8", });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( ( pcConQueue = m_pComplexList.GetObjectById( nObjectID ) ) == null) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "SetI8" });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( plValue == null || plValue.Length < 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] Item Count of ObjectID({0}) < 0.(Func:{1}).", new object[] { nObjectID, "SetI8" });

                nErrorCode = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else if( plValue.Length > 0xFFFFFF ) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] max item size(0xffffff) is exceeded({0}).(Func:{1}).", new object[] { plValue.Length, "SetI8" });

                nErrorCode = Global.EHI_EXCEED_MAX_ITEM_SIZE;
            }
            else {
                pcItem = new LComplex();
                pcItem.SetObjectId( nObjectID );
                pcItem.SetArrayCount( plValue.Length );
                pcItem.SetI8ArrayValue( plValue );
                pcItem.SetMethodType( _MethodType.I8 );

                pcConQueue.SetId(nObjectID);
                pcConQueue.SetTickCount( m_nTickCount );
                pcConQueue.Push( pcItem );
            }

            if(nErrorCode != 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to set SetI8 = {0}", new object[] { nErrorCode });
            }
            else {
                WriteStateLog("LXGemProc", "Success to set SetI8 = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }


        /// <summary>
        /// Same checks and queueing as SetInt2Item, for a float array stored as an F4 item.
        /// </summary>
        public long SetFloat4Item(long nObjectID, float[] prValue)
        {
            long nErrorCode = 0;
            LComplexQueue pcConQueue;
            LComplex pcItem;

            // Get Current  State
            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "SetF4", });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( ( pcConQueue = m_pComplexList.GetObjectById( nObjectID ) ) == null) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "SetF4" });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( prValue == null || prValue.Length < 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] Item Count of ObjectID({0}) < 0.(Func:{1}).", new object[] { nObjectID, "SetF4" });

                nErrorCode = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else if( prValue.Length > 0xFFFFFF ) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] max item size(0xffffff) is exceeded({0}).(Func:{1}).", new object[] { prValue.Length, "SetF4" });

                nErrorCode = Global.EHI_EXCEED_MAX_ITEM_SIZE;
            }
            else {
                pcItem = new LComplex();
                pcItem.SetObjectId( nObjectID );
                pcItem.SetArrayCount( prValue.Length );
                pcItem.SetF4ArrayValue( prValue );
                pcItem.SetMethodType( _MethodType.F4 );

                pcConQueue.SetId(nObjectID);
                pcConQueue.SetTickCount( m_nTickCount );
                pcConQueue.Push( pcItem );
            }

            if(nErrorCode != 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to set SetF4 = {0}", new object[] { nErrorCode });
            }
            else {
                WriteStateLog("LXGemProc", "Success to set SetF4 = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }

        /// <summary>
        /// Same checks and queueing as SetInt2Item, for a double array stored as an F8 item.
        /// </summary>
        public long SetFloat8Item(long nObjectID, double[] prValue)
        {
            long nErrorCode = 0;
            LComplexQueue pcConQueue;
            LComplex pcItem;

            // Get Current  State
            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "SetF8", });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( ( pcConQueue = m_pComplexList.GetObjectById( nObjectID ) ) == null) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "SetF8" });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( prValue == null || prValue.Length < 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] Item Count of ObjectID({0}) < 0.(Func:{1}).", new object[] { nObjectID, "SetF8" });

                nErrorCode = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else if( prValue.Length > 0xFFFFFF ) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] max item size(0xffffff) is exceeded({0}).(Func:{1}).", new object[] { prValue.Length, "SetF8" });

                nErrorCode = Global.EHI_EXCEED_MAX_ITEM_SIZE;
            }
            else {
                pcItem = new LComplex();
                pcItem.SetObjectId( nObjectID );
                pcItem.SetArrayCount( prValue.Length );
                pcItem.SetF8ArrayValue( prValue );
                pcItem.SetMethodType( _MethodType.F8 );

                pcConQueue.SetId(nObjectID);
                pcConQueue.SetTickCount( m_nTickCount );
                pcConQueue.Push( pcItem );
            }

            if(nErrorCode != 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to set SetF8 = {0}", new object[] { nErrorCode });
            }
            else {
                WriteStateLog("LXGemProc", "Success to set SetF8 = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }

        /// <summary>
        /// Queues a STRING item, which MakeXValue turns into an ASCII item. An empty string passes,
        /// and no array count is set for it.
        /// </summary>
        public long SetStringItem(long nObjectID, string pszValue)
        {
            long nErrorCode = 0;
            LComplexQueue pcConQueue;
            LComplex pcItem;

            // Get Current  State
            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "SetAscii", });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( ( pcConQueue = m_pComplexList.GetObjectById( nObjectID ) ) == null) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "SetAscii" });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( pszValue == null || pszValue.Length < 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] Item Count of ObjectID({0}) < 0.(Func:{1}).", new object[] { nObjectID, "SetAscii" });

                nErrorCode = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else if( pszValue.Length > 0xFFFFFF ) {
                // The limit counts characters, as string.Length does, so 16,777,216 characters are
                // refused.
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] max item size(0xffffff) is exceeded({0}).(Func:{1}).", new object[] { pszValue.Length,"SetAscii" });

                nErrorCode = Global.EHI_EXCEED_MAX_ITEM_SIZE;
            }
            else {
                pcItem = new LComplex();
                pcItem.SetObjectId( nObjectID );
                pcItem.SetStringValue( pszValue );
                pcItem.SetMethodType( _MethodType.STRING );

                pcConQueue.SetId(nObjectID);
                pcConQueue.SetTickCount( m_nTickCount );
                pcConQueue.Push( pcItem );
            }

            if(nErrorCode != 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to set SetAscii = {0}", new object[] { nErrorCode });
            }
            else {
                WriteStateLog("LXGemProc", "Success to set SetAscii = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }


        /// <summary>
        /// Pops the front item of the object's queue and copies its bytes into pnValue. The checks
        /// run in order: Execute state, object exists, queue not empty, item is BINARY.
        /// </summary>
        public long GetBinaryItem(long nObjectID, ref byte[] pnValue)
        {
            long nErrorCode = 0;
            int nCount = 0;
            LComplexQueue pcConQueue = null;
            LComplex pcItem = null;
            byte[] pnData;

            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "GetBinary", });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( (pcConQueue = m_pComplexList.GetObjectById( nObjectID )) == null ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetBinary" });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( ( nCount = pcConQueue.GetCount() ) <= 0 ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ItemArray of ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetBinary" });

                nErrorCode = Global.EHI_ITEMS_NOT_FOUND;
            }
            else {
                pcItem = new LComplex();
                // The count check above ensures an item is there, and it is taken off the queue
                // before its type is known, so a type mismatch still consumes it.
                pcConQueue.Pop( ref pcItem );

                if( pcItem.GetMethodType() != _MethodType.BINARY ) {
                    WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).", new object[] { nObjectID, "GetBinary" });

                    nErrorCode = Global.EHI_ITEMTYPE_MISMATCH;
                }
                else {
                    pnData = pcItem.GetBinaryArrayValue();
                    // A null or empty byte array leaves the caller's pnValue untouched and still
                    // returns 0.
                    if (pnData != null && pnData.Length > 0) {
                        // The clone gives the caller an array of its own, separate from the item's
                        // storage.
                        pnValue = (byte[])pnData.Clone();                        
                    }
                }
            }
            if (nErrorCode != 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to get GetBinary = {0}", new object[] { nErrorCode });
            }
            else {
                WriteStateLog("LXGemProc", "Success to get GetBinary = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }

        /// <summary>
        /// Pops the front item and converts its bytes to bools; the checks are the same as in
        /// GetBinaryItem, with BOOL as the required type.
        /// </summary>
        public long GetBoolItem(long nObjectID, ref bool[] pnValue)
        {
            long nErrorCode = 0;
            int nCount = 0;
            LComplexQueue pcConQueue = null;
            LComplex pcItem = null;
            byte[] pnData;

            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "GetBool", });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( (pcConQueue = m_pComplexList.GetObjectById( nObjectID )) == null ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetBool" });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( ( nCount = pcConQueue.GetCount() ) <= 0 ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Items of ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetBool" });

                nErrorCode = Global.EHI_ITEMS_NOT_FOUND;
            }
            else {
                pcItem = new LComplex();
                pcConQueue.Pop( ref pcItem );

                if( pcItem.GetMethodType() != _MethodType.BOOL ) {
                    WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).", new object[] { nObjectID, "GetBool" });

                    nErrorCode = Global.EHI_ITEMTYPE_MISMATCH;
                }
                else {
                    pnData = pcItem.GetBoolArrayValue();
                    if (pnData != null && pnData.Length > 0) {
                        // The caller's array is reused when it is long enough, and elements past
                        // the item's length keep their old values; otherwise a new array of
                        // exactly that length is made.
                        if (pnValue == null || pnValue.Length < pnData.Length) {
                            pnValue = new bool[pnData.Length];
                        }
                        for( int i = 0; i < pnData.Length; i++ ) {
                            // Any nonzero byte is true, so {0, 1, 2} gives {false, true, true}.
                            pnValue[i] = pnData[i] > 0 ? true : false;
                        }
                    }
                }
            }
            if( nErrorCode != 0){
                WriteErrorLog( (int)nErrorCode, "LXGemProc","Fail to get GetBool = {0}", new object[] { nErrorCode });
            }
            else{
                WriteStateLog( "LXGemProc","Success to get GetBool = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }

        /// <summary>
        /// Pops the front item and copies it out when it is a U1 item; the checks are the same as
        /// in GetBinaryItem.
        /// </summary>
        public long GetUint1Item(long nObjectID, ref byte[] pnValue)
        {
            long nErrorCode = 0;
            int nCount = 0;
            LComplexQueue pcConQueue = null;
            LComplex pcItem = null;
            byte[] pnData;

            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "GetU1", });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( (pcConQueue = m_pComplexList.GetObjectById( nObjectID )) == null ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetU1" });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( ( nCount = pcConQueue.GetCount() ) <= 0 ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ItemArray of ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetU1" });

                nErrorCode = Global.EHI_ITEMS_NOT_FOUND;
            }
            else {
                pcItem = new LComplex();
                pcConQueue.Pop( ref pcItem );

                if( pcItem.GetMethodType() != _MethodType.U1 ) {
                    WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).", new object[] { nObjectID, "GetU1" });

                    nErrorCode = Global.EHI_ITEMTYPE_MISMATCH;
                }
                else 
                {
                    pnData = pcItem.GetU1ArrayValue();
                    if( pnData != null && pnData.Length > 0) {
                        // An empty or null array leaves pnValue as it was; otherwise the caller
                        // gets a clone.
                        pnValue = (byte[])pnData.Clone();                        
                    }
                }
            }
            if( nErrorCode != 0){
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to get GetU1 = {0}", new object[] { nErrorCode });
            }
            else{
                WriteStateLog( "LXGemProc","Success to get GetU1 = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }

        /// <summary>
        /// Pops the front item and copies it out when it is a U2 item, with the same checks and
        /// consuming rule as GetBinaryItem.
        /// </summary>
        public long GetUint2Item(long nObjectID, ref UInt16[] pnValue)
        {
            long nErrorCode = 0;
            int nCount = 0;
            LComplexQueue pcConQueue = null;
            LComplex pcItem = null;
            ushort[] pnData;

            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "GetU2", });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( (pcConQueue = m_pComplexList.GetObjectById( nObjectID )) == null ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetU2" });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( ( nCount = pcConQueue.GetCount() ) <= 0 ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ItemArray of ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetU2" });

                nErrorCode = Global.EHI_ITEMS_NOT_FOUND;
            }
            else {
                pcItem = new LComplex();
                pcConQueue.Pop( ref pcItem );

                if( pcItem.GetMethodType() != _MethodType.U2 ) {
                    WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).", new object[] { nObjectID, "GetU2" });

                    nErrorCode = Global.EHI_ITEMTYPE_MISMATCH;
                }
                else {
                    pnData = pcItem.GetU2ArrayValue();
                    if (pnData != null && pnData.Length > 0) {
                        pnValue = (ushort[])pnData.Clone();                        
                    }
                }
            }
            if( nErrorCode != 0){
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to get GetU2 = {0}",  new object[] { nErrorCode });
            }
            else{
                WriteStateLog( "LXGemProc","Success to get GetU2 = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }

        /// <summary>
        /// Pops the front item and copies it out when it is a U4 item; a mismatched item is removed
        /// all the same.
        /// </summary>
        public long GetUint4Item(long nObjectID, ref UInt32[] prValue)
        {
            long nErrorCode = 0;
            int nCount = 0;
            LComplexQueue pcConQueue = null;
            LComplex pcItem = null;
            uint[] pnData;

            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "GetU4", });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( (pcConQueue = m_pComplexList.GetObjectById( nObjectID )) == null ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetU4" });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( ( nCount = pcConQueue.GetCount() ) <= 0 ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ItemArray of ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetU4" });

                nErrorCode = Global.EHI_ITEMS_NOT_FOUND;
            }
            else {
                pcItem = new LComplex();
                pcConQueue.Pop( ref pcItem );

                if( pcItem.GetMethodType() != _MethodType.U4 ) {
                    WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).", new object[] { nObjectID, "GetU4" });

                    nErrorCode = Global.EHI_ITEMTYPE_MISMATCH;
                }
                else {
                    pnData = pcItem.GetU4ArrayValue();
                    if (pnData != null && pnData.Length > 0) {
                        // The caller receives a clone, so later changes to it do not reach the
                        // queued item.
                        prValue = (uint[])pnData.Clone();
                    }
                }
            }
            if( nErrorCode != 0){
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to get GetU4 = {0}", new object[] { nErrorCode });
            }
            else{
                WriteStateLog( "LXGemProc","Success to get GetU4 = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }

        /// <summary>
        /// Pops the front item and copies it out when it is a U8 item, with the same order of
        /// checks as the other getters.
        /// </summary>
        public long GetUint8Item(long nObjectID, ref UInt64[] prValue)
        {
            long nErrorCode = 0;
            int nCount = 0;
            LComplexQueue pcConQueue = null;
            LComplex pcItem = null;
            ulong[] pnData;

            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "GetU8", });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( (pcConQueue = m_pComplexList.GetObjectById( nObjectID )) == null ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetU8" });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( ( nCount = pcConQueue.GetCount() ) <= 0 ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ItemArray of ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetU8" });

                nErrorCode = Global.EHI_ITEMS_NOT_FOUND;
            }
            else {
                pcItem = new LComplex();
                pcConQueue.Pop( ref pcItem );

                if( pcItem.GetMethodType() != _MethodType.U8 ) {
                    WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).", new object[] { nObjectID, "GetU8" });

                    nErrorCode = Global.EHI_ITEMTYPE_MISMATCH;
                }
                else {
                    pnData = pcItem.GetU8ArrayValue();
                    if (pnData != null && pnData.Length > 0) {
                        // With no data the out array is left as passed in, and the result is still
                        // 0.
                        prValue = (ulong[])pnData.Clone();                        
                    }
                }
            }
            if( nErrorCode != 0){
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to get GetU8 = {0}", new object[] { nErrorCode });
            }
            else{
                WriteStateLog( "LXGemProc","Success to get GetU8 = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }

#endregion
    }
}
