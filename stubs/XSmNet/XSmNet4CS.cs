// Stand-in for the shared-memory transport XSmNet_C40_01_64 (XSmNetW.XSmNet4CS), which is outside
// code and not available here. LXGemConnectMgr loads this assembly by name when the settings
// choose shared memory instead of TCP/IP. It carries whole messages between two endpoints on this
// machine, named by FromID and ToID (the engine uses the same names swapped), over a loopback
// channel: of the two names, the one that sorts first listens on 127.0.0.1 and writes its port
// to <temp>/XSmNet/<escaped FromID>.port; the other reads that file and connects, retrying every
// half second. Each message travels as int32 little-endian total length (5-byte frame header
// included), 0xFF, then the message bytes, as XGemPro_XSock frames it.
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace XSmNetW
{
    public delegate void ON_CONNECTED();
    public delegate void ON_DISCONNECTED();
    public delegate void ON_RECEIVED(byte[] pcValue, Int32 nSize);

    public class XSmNet4CS : IDisposable
    {
        private const int FRAME_HEADER = 5;
        private const int ERR_NOT_READY = -1;
        private const int ERR_NOT_CONNECTED = -2;

        public event ON_CONNECTED OnConnected;
        public event ON_DISCONNECTED OnDisconnected;
        public event ON_RECEIVED OnReceived;

        public string FromID { get; set; }
        public string ToID { get; set; }
        public int BuffSize { get; set; }
        public bool DirectCall { get; set; }
        public bool BinaryType { get; set; }

        public bool LogEnabled { get; set; }
        public bool LogDaily { get; set; }
        public string LogDir { get; set; }
        public int LogKeepDays { get; set; }
        public string LogPrefix { get; set; }
        public string LogExtension { get; set; }
        public int LogTimeFormat { get; set; }

        private readonly object m_sendLock = new object();
        private volatile bool m_fStop;
        private bool m_fReady;
        private TcpListener m_listener;
        private volatile Socket m_socket;
        private Thread m_thread;

        /// <summary>
        /// Checks that both endpoint names are set; returns 0, or -1 when one is missing.
        /// </summary>
        public int Initialize(string sCfg)
        {
            m_fReady = !string.IsNullOrEmpty(FromID) && !string.IsNullOrEmpty(ToID);
            WriteLog(string.Format("Initialize FromID={0}, ToID={1}", FromID, ToID));
            return m_fReady ? 0 : ERR_NOT_READY;
        }

        /// <summary>
        /// Opens this endpoint and returns at once; OnConnected follows when the peer is there.
        /// </summary>
        public int Start()
        {
            if (!m_fReady || m_thread != null) return ERR_NOT_READY;
            RemoveOldLogs();
            m_fStop = false;
            if (string.CompareOrdinal(FromID, ToID) < 0)
            {
                m_listener = new TcpListener(IPAddress.Loopback, 0);
                m_listener.Start();
                Directory.CreateDirectory(PortDirectory());
                File.WriteAllText(PortFile(FromID), ((IPEndPoint)m_listener.LocalEndpoint).Port.ToString());
                m_thread = new Thread(ListenLoop);
            }
            else
            {
                m_thread = new Thread(ConnectLoop);
            }
            m_thread.IsBackground = true;
            m_thread.Start();
            WriteLog(string.Format("Start {0}", m_listener != null ? "listening" : "connecting"));
            return 0;
        }

        public void Stop()
        {
            m_fStop = true;
            if (m_listener != null)
            {
                m_listener.Stop();
                File.Delete(PortFile(FromID));
                m_listener = null;
            }
            Socket socket = m_socket;
            if (socket != null) socket.Close();
            if (m_thread != null && m_thread != Thread.CurrentThread) m_thread.Join();
            m_thread = null;
            WriteLog("Stop");
        }

        public void Terminate()
        {
            Stop();
            m_fReady = false;
        }

        public void Dispose()
        {
            Terminate();
        }

        /// <summary>
        /// Sends the first nSize bytes of pcValue as one message; 0 on success, negative when no peer
        /// is connected.
        /// </summary>
        public int SendMsg(byte[] pcValue, int nSize)
        {
            Socket socket = m_socket;
            if (socket == null) return ERR_NOT_CONNECTED;

            byte[] frame = new byte[nSize + FRAME_HEADER];
            BitConverter.GetBytes(frame.Length).CopyTo(frame, 0);
            frame[4] = 0xFF;
            Array.Copy(pcValue, 0, frame, FRAME_HEADER, nSize);
            try
            {
                lock (m_sendLock)
                {
                    socket.Send(frame);
                }
            }
            catch (Exception e)
            {
                WriteLog("Send failed: " + e.Message);
                return ERR_NOT_CONNECTED;
            }
            WriteLog(string.Format("Send {0} bytes", nSize));
            return 0;
        }

        private void ListenLoop()
        {
            while (!m_fStop)
            {
                Socket socket;
                try
                {
                    socket = m_listener.AcceptSocket();
                }
                catch (Exception)
                {
                    break;
                }
                Serve(socket);
            }
        }

        private void ConnectLoop()
        {
            while (!m_fStop)
            {
                Socket socket = null;
                try
                {
                    int nPort = int.Parse(File.ReadAllText(PortFile(ToID)).Trim());
                    socket = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
                    socket.Connect(new IPEndPoint(IPAddress.Loopback, nPort));
                }
                catch (Exception)
                {
                    if (socket != null) socket.Close();
                    socket = null;
                }
                if (socket != null) Serve(socket);
                if (!m_fStop) Thread.Sleep(500);
            }
        }

        /// <summary>
        /// Runs one connection on this endpoint's thread: OnConnected, every message to OnReceived
        /// in arrival order, and OnDisconnected when either side closes.
        /// </summary>
        private void Serve(Socket socket)
        {
            if (BuffSize > 0) socket.ReceiveBufferSize = BuffSize;
            m_socket = socket;
            if (m_fStop)
            {
                m_socket = null;
                socket.Close();
                return;
            }
            WriteLog("Connected");
            if (OnConnected != null) OnConnected();
            try
            {
                byte[] header = new byte[FRAME_HEADER];
                while (ReadAll(socket, header))
                {
                    byte[] msg = new byte[BitConverter.ToInt32(header, 0) - FRAME_HEADER];
                    if (header[4] != 0xFF || !ReadAll(socket, msg)) break;
                    WriteLog(string.Format("Received {0} bytes", msg.Length));
                    if (OnReceived != null) OnReceived(msg, msg.Length);
                }
            }
            catch (Exception e)
            {
                WriteLog("Receive ended: " + e.Message);
            }
            m_socket = null;
            socket.Close();
            WriteLog("Disconnected");
            if (OnDisconnected != null) OnDisconnected();
        }

        private static bool ReadAll(Socket socket, byte[] buffer)
        {
            int nRead = 0;
            while (nRead < buffer.Length)
            {
                int n = socket.Receive(buffer, nRead, buffer.Length - nRead, SocketFlags.None);
                if (n <= 0) return false;
                nRead += n;
            }
            return true;
        }

        private static string PortDirectory()
        {
            return Path.Combine(Path.GetTempPath(), "XSmNet");
        }

        private static string PortFile(string sID)
        {
            return Path.Combine(PortDirectory(), Uri.EscapeDataString(sID) + ".port");
        }

        private string LogFile()
        {
            return Path.Combine(LogDir ?? ".", (LogPrefix ?? "XSmNet") + (LogDaily ? DateTime.Now.ToString("_yyyyMMdd") : "") + "." + (LogExtension ?? "log"));
        }

        private void WriteLog(string sLog)
        {
            if (!LogEnabled) return;
            lock (m_sendLock)
            {
                Directory.CreateDirectory(LogDir ?? ".");
                string sTime = DateTime.Now.ToString(LogTimeFormat == 0 ? "HH:mm:ss.fff" : "yyyy-MM-dd HH:mm:ss.fff");
                File.AppendAllText(LogFile(), string.Format("{0} [{1}] {2}{3}", sTime, FromID, sLog, Environment.NewLine));
            }
        }

        private void RemoveOldLogs()
        {
            if (!LogEnabled || LogKeepDays <= 0 || !Directory.Exists(LogDir ?? ".")) return;
            foreach (string file in Directory.GetFiles(LogDir ?? ".", (LogPrefix ?? "XSmNet") + "*." + (LogExtension ?? "log")))
            {
                if (File.GetLastWriteTime(file) < DateTime.Now.AddDays(-LogKeepDays)) File.Delete(file);
            }
        }
    }
}
