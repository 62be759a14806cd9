namespace XGemPro_XSock
{
    /// <summary>
    /// Thin wrapper over XSockLogEx. WriteLog formats its arguments with string.Format before
    /// passing the text on, so braces in format must be balanced.
    /// </summary>
    class XSockLog
    {
        /// <summary>
        /// Time stamp written in front of each log line: TIME gives the time of day only.
        /// </summary>
        public enum LogTimeFormat
        {
            TIME = 0
        }

        private XSockLogEx m_log = new XSockLogEx();
        public XSockLog()
        {
        }

        public XSockLogInfo LogInfo
        {
            get { return m_log.LogInfo; }
        }

        public void Initialize()
        {
            m_log.StartManager();
        }

        public void Close()
        {
            m_log.StopManager();
        }

        public void StartLog(XSockLogTarget target, string sTitle)
        {
            m_log.StartLog(target, sTitle);
        }
        public void WriteLog(string format, params object[] args)
        {
            m_log.WriteLog(string.Format(format, args));
        }
        public void EndLog()
        {
            m_log.EndLog();
        }
    }
}
