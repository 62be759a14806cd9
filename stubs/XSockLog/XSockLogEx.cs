// Stand-in for the logging library behind XSockLog (XSockLogEx and XSockLogInfo), which is outside
// code and not available here. It writes real log files: each StartLog .. EndLog block of the
// calling thread goes, stamped with the time, to
//   <LogDir>[<yyyyMMdd>/ with UseSubdreictory]<Prefix>_<target>[_<yyyyMMdd> with DailyLog].<Extension>
// for the targets switched on by AddLogTarget; StartManager removes files older than KeepDay days.
// Compiled into XGem300ProNet (GEMXGem300Pro.csproj).
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Threading;

namespace XGemPro_XSock
{
    class XSockLogInfo
    {
        private readonly Dictionary<XSockLogTarget, bool> m_targets = new Dictionary<XSockLogTarget, bool>();

        public string Prefix = "XSock";
        public string Extension = "log";
        public bool DailyLog;
        public string LogDir = ".";
        public bool UseSubdreictory;
        public int LogTimeFormat = (int)XSockLog.LogTimeFormat.TIME;
        public int KeepDay;

        public void AddLogTarget(XSockLogTarget target, bool fEnable)
        {
            lock (m_targets)
            {
                m_targets[target] = fEnable;
            }
        }

        public bool IsTarget(XSockLogTarget target)
        {
            bool fEnable;
            lock (m_targets)
            {
                return m_targets.TryGetValue(target, out fEnable) && fEnable;
            }
        }
    }

    class XSockLogEx
    {
        private readonly XSockLogInfo m_info = new XSockLogInfo();
        private readonly ThreadLocal<StringBuilder> m_block = new ThreadLocal<StringBuilder>();
        private readonly ThreadLocal<XSockLogTarget> m_target = new ThreadLocal<XSockLogTarget>();
        private bool m_fStarted;

        public XSockLogInfo LogInfo
        {
            get { return m_info; }
        }

        public void StartManager()
        {
            m_fStarted = true;
            if (m_info.KeepDay <= 0 || !Directory.Exists(m_info.LogDir)) return;
            DateTime limit = DateTime.Now.AddDays(-m_info.KeepDay);
            foreach (string file in Directory.GetFiles(m_info.LogDir, m_info.Prefix + "_*." + m_info.Extension, SearchOption.AllDirectories))
            {
                if (File.GetLastWriteTime(file) < limit) File.Delete(file);
            }
        }

        public void StopManager()
        {
            m_fStarted = false;
        }

        public void StartLog(XSockLogTarget target, string sTitle)
        {
            m_target.Value = target;
            m_block.Value = new StringBuilder(Stamp()).Append(' ').Append(sTitle);
        }

        public void WriteLog(string sLog)
        {
            if (m_block.Value == null) StartLog(XSockLogTarget.DEBUG, "");
            m_block.Value.AppendLine().Append(sLog);
        }

        public void EndLog()
        {
            StringBuilder block = m_block.Value;
            m_block.Value = null;
            if (block == null || !m_fStarted || !m_info.IsTarget(m_target.Value)) return;

            DateTime now = DateTime.Now;
            string sDir = m_info.UseSubdreictory ? Path.Combine(m_info.LogDir, now.ToString("yyyyMMdd")) : m_info.LogDir;
            string sName = m_info.Prefix + "_" + m_target.Value + (m_info.DailyLog ? now.ToString("_yyyyMMdd") : "") + "." + m_info.Extension;
            lock (m_info)
            {
                Directory.CreateDirectory(sDir);
                File.AppendAllText(Path.Combine(sDir, sName), block.AppendLine().ToString());
            }
        }

        private string Stamp()
        {
            return DateTime.Now.ToString(m_info.LogTimeFormat == (int)XSockLog.LogTimeFormat.TIME ? "HH:mm:ss.fff" : "yyyy-MM-dd HH:mm:ss.fff");
        }
    }
}
