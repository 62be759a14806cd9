// Stand-in for the GEM engine process that XGem300ProNet talks to (the real engine cannot be had
// here). A plain console program: it takes the library's link at the address of the settings
// file (XSock framing over TCP/IP, or the shared-memory transport XSmNet), answers the
// connect-time requests so that the library reaches Execute (never the licence request), keeps
// what the Set/Del calls send and answers the queries from it, answers the requests a host or the
// engine would answer with the events the library decodes, and sends any message typed on its
// standard input.
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using XSecsMsg_C40_02;
using XSmNetW;
using static GemEngine.Item;

namespace GemEngine
{
    public partial class Engine : IDisposable
    {
        /// <summary>A received (or typed) message: header and body items.</summary>
        private sealed class Msg
        {
            public string Name;
            public int Id, Value;
            public List<Item> Items;
            public Item B { get { return Items.Count > 0 ? Items[0] : L(); } }
        }

        /// <summary>Header value of a query the stand-in cannot answer from what it keeps.</summary>
        private const int FAIL = -1;

        // Settings ([XGem] of the settings file); Port is the listening port once Start has run.
        public string IP = "127.0.0.1";
        public int Port = 7000;
        public bool Active = true, TcpIp = true;
        public string ProjectPath;

        /// <summary>Where the stand-in prints what it sends and receives.</summary>
        public TextWriter Out = Console.Out;

        private readonly object m_lock = new object();
        private readonly Dictionary<string, Action<Msg>> m_handlers = new Dictionary<string, Action<Msg>>();
        private readonly BlockingCollection<string> m_print = new BlockingCollection<string>();
        private TcpListener m_listener;
        private volatile Socket m_socket;
        private volatile bool m_fStop, m_fConnected;
        private XSmNet4CS m_smNet;
        private Thread m_thread, m_printer;
        private int m_nextId;

        public bool IsConnected { get { return m_fConnected; } }

        /// <summary>
        /// Reads IP, Port, Active, TcpIp and ProjectPath from the [XGem] section of sCfg, as the
        /// library does; nPort >= 0 replaces Port (0: a free port).
        /// </summary>
        public Engine(string sCfg, int nPort = -1)
        {
            Dictionary<string, string> xgem = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            string sSection = "", v;
            foreach (string sLine in File.ReadAllLines(sCfg).Select(s => s.Trim()))
            {
                int i = sLine.IndexOf('=');
                if (sLine.StartsWith("[")) sSection = sLine.Trim('[', ']');
                else if (i > 0 && !sLine.StartsWith(";") && sSection.Equals("XGem", StringComparison.OrdinalIgnoreCase))
                    xgem[sLine.Substring(0, i).Trim()] = sLine.Substring(i + 1).Trim();
            }
            if (xgem.TryGetValue("IP", out v)) IP = v;
            if (xgem.TryGetValue("Port", out v)) Port = int.Parse(v);
            if (xgem.TryGetValue("Active", out v)) Active = v == "true" || v == "TRUE";
            if (xgem.TryGetValue("TcpIp", out v)) TcpIp = v == "true" || v == "TRUE";
            ProjectPath = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(Path.GetFullPath(sCfg)),
                                                        xgem.TryGetValue("ProjectPath", out v) ? v : "."));
            if (nPort >= 0) Port = nPort;

            MakeHandlers();
            m_printer = new Thread(PrintLoop) { IsBackground = true };
            m_printer.Start();
        }

        /// <summary>
        /// Opens the link: listens on IP:Port when the library connects (Active), else connects to
        /// it, retrying; or the shared-memory endpoint named after ProjectPath.
        /// </summary>
        public void Start()
        {
            m_fStop = false;
            if (!TcpIp)
            {
                string sId = ProjectPath.Replace('\\', '/');
                m_smNet = new XSmNet4CS { FromID = sId + ".host", ToID = sId + ".eq", DirectCall = true, BinaryType = true };
                m_smNet.OnConnected += Connected;
                m_smNet.OnDisconnected += Disconnected;
                m_smNet.OnReceived += (pcValue, nSize) => Received(pcValue);
                m_smNet.Initialize("");
                m_smNet.Start();
                Print("shared memory {0} <-> {1}", m_smNet.FromID, m_smNet.ToID);
                return;
            }
            if (Active)
            {
                m_listener = new TcpListener(IPAddress.Parse(IP), Port);
                m_listener.Start();
                Port = ((IPEndPoint)m_listener.LocalEndpoint).Port;
            }
            Print("{0} {1}:{2}", Active ? "listening on" : "connecting to", IP, Port);
            m_thread = new Thread(TcpLoop) { IsBackground = true };
            m_thread.Start();
        }

        public void Stop()
        {
            m_fStop = true;
            if (m_listener != null) m_listener.Stop();
            m_listener = null;
            Socket s = m_socket;
            if (s != null) s.Close();
            if (m_thread != null) m_thread.Join();
            m_thread = null;
            if (m_smNet != null) m_smNet.Dispose();
            m_smNet = null;
        }

        public void Dispose()
        {
            Stop();
            m_print.CompleteAdding();
            m_printer.Join(1000);
        }

        private void TcpLoop()
        {
            while (!m_fStop)
            {
                Socket s = null;
                try
                {
                    if (m_listener != null) s = m_listener.AcceptSocket();
                    else
                    {
                        s = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
                        s.Connect(IPAddress.Parse(IP), Port);
                    }
                }
                catch (Exception)
                {
                    if (s != null) s.Close();
                    if (!m_fStop) Thread.Sleep(500);
                    continue;
                }
                Serve(s);
            }
        }

        /// <summary>
        /// One connection: frames of int32 little-endian total length (5 frame bytes included),
        /// 0xFF, then the XSecsMsg header and body, as XGemPro_XSock frames them.
        /// </summary>
        private void Serve(Socket s)
        {
            m_socket = s;
            Connected();
            try
            {
                byte[] head = new byte[5];
                while (ReadAll(s, head))
                {
                    byte[] payload = new byte[BitConverter.ToInt32(head, 0) - 5];
                    if (head[4] != 0xFF || !ReadAll(s, payload)) break;
                    Received(payload);
                }
            }
            catch (Exception)
            {
            }
            m_socket = null;
            s.Close();
            Disconnected();
        }

        private static bool ReadAll(Socket s, byte[] buffer)
        {
            for (int n = 0, nRead; n < buffer.Length; n += nRead)
            {
                if ((nRead = s.Receive(buffer, n, buffer.Length - n, SocketFlags.None)) <= 0) return false;
            }
            return true;
        }

        private void Connected()
        {
            m_fConnected = true;
            Print("connected");
        }

        private void Disconnected()
        {
            m_fConnected = false;
            Print("disconnected");
        }

        private void PrintLoop()
        {
            foreach (string s in m_print.GetConsumingEnumerable())
            {
                // Started by the library's RunProcess, the output goes to a pipe nobody reads.
                try { Out.WriteLine(s); Out.Flush(); }
                catch (IOException) { }
            }
        }

        private void Print(string sFormat, params object[] args)
        {
            try { m_print.Add(args.Length > 0 ? string.Format(sFormat, args) : sFormat); }
            catch (InvalidOperationException) { }
        }

        //------------------------------------------------------------------
        // Messages
        //------------------------------------------------------------------

        private void Received(byte[] payload)
        {
            lock (m_lock)
            {
                Msg m = null;
                try
                {
                    using (XSecsMsg msg = new XSecsMsg())
                    {
                        int nHead = msg.GetHeadLength();
                        msg.SetHeaderBytes(payload, 0, nHead);
                        msg.LoadStream(payload, nHead, payload.Length - nHead);
                        Print("<- " + msg.GetSecsLog());
                        m = new Msg { Name = msg.GetMsgName4Header(), Id = msg.GetMsgId4Header(), Value = msg.GetValue4Header(),
                                      Items = Item.Parse(payload, nHead, payload.Length) };
                    }
                    Action<Msg> handler;
                    if (m_handlers.TryGetValue(m.Name, out handler)) handler(m);
                }
                catch (Exception e)
                {
                    Print("!  {0}: {1}", m == null ? "message" : m.Name, e.Message);
                }
            }
        }

        private void Send(string sName, XSecsMsgType eType, int nId, int nValue, params Item[] body)
        {
            using (XSecsMsg msg = new XSecsMsg())
            {
                msg.SetMsgName4Header(sName);
                msg.SetMsgType4Header(eType);
                msg.SetMsgId4Header(nId);
                msg.SetValue4Header(nValue);
                foreach (Item item in body) item.WriteTo(msg);
                msg.MakeStream();
                int nHead = msg.GetHeadLength(), nBody = msg.GetMsgLength();
                byte[] payload = new byte[nHead + nBody];
                msg.GetHeaderBytes(payload, 0, nHead);
                msg.GetStream(payload, nHead, nBody);
                Print("-> " + msg.GetSecsLog());

                if (m_smNet != null)
                {
                    if (m_smNet.SendMsg(payload, payload.Length) != 0) throw new IOException("not connected");
                    return;
                }
                Socket s = m_socket;
                if (s == null) throw new IOException("not connected");
                byte[] frame = new byte[payload.Length + 5];
                BitConverter.GetBytes(frame.Length).CopyTo(frame, 0);
                frame[4] = 0xFF;
                payload.CopyTo(frame, 5);
                s.Send(frame);
            }
        }

        /// <summary>An event the library decodes: one list with one item per value.</summary>
        private void Event(string sName, params Item[] values)
        {
            Send(sName, XSecsMsgType.XSMTYPE_NOTIFY, 0, 0, L(values));
        }

        /// <summary>The answer to a query: its name and id, the result in the header value.</summary>
        private void Reply(Msg m, int nValue, params Item[] body)
        {
            Send(m.Name, XSecsMsgType.XSMTYPE_RESPONSE, m.Id, nValue, body);
        }

        /// <summary>
        /// One line of the standard input: NAME [id=N] [value=N] followed by the body in SML-like
        /// items, e.g. CMSReqCarrierIn id=17 &lt;L &lt;A "LP1"&gt; &lt;A "CAR01"&gt;&gt;. Without id the
        /// next free id is taken. "show" prints what the stand-in keeps. Returns false on an error.
        /// </summary>
        public bool Execute(string sLine)
        {
            lock (m_lock)
            {
                try
                {
                    Queue<string> t = Item.Tokens(sLine);
                    if (t.Count == 0) return true;
                    Msg m = new Msg { Name = t.Dequeue(), Id = -1, Items = new List<Item>() };
                    if (m.Name == "show")
                    {
                        Show();
                        return true;
                    }
                    while (t.Count > 0 && t.Peek() != "<")
                    {
                        string[] kv = t.Dequeue().Split('=');
                        if (kv[0] == "id") m.Id = int.Parse(kv[1]);
                        else if (kv[0] == "value") m.Value = int.Parse(kv[1]);
                        else throw new FormatException("unknown word " + kv[0]);
                    }
                    while (t.Count > 0) m.Items.Add(Item.ParseSml(t));
                    if (m.Id < 0) m.Id = ++m_nextId;
                    m_pending[m.Id] = m;
                    Send(m.Name, XSecsMsgType.XSMTYPE_REQUEST, m.Id, m.Value, m.Items.ToArray());
                    return true;
                }
                catch (Exception e)
                {
                    Print("!  {0}", e.Message);
                    return false;
                }
            }
        }

        private void Show()
        {
            Print("comm state {0}, control state {1}", m_commState, m_controlState);
            Action<string, IEnumerable<Item>> show = (sName, items) =>
            {
                using (XSecsMsg msg = new XSecsMsg())
                {
                    msg.SetMsgName4Header(sName);
                    L(items).WriteTo(msg);
                    Print(msg.GetSecsLog());
                }
            };
            show("parameters", m_params.Select(p => L(A(p.Key), A(p.Value))));
            show("variables", m_vars.Select(p => L(I4(p.Key), p.Value)).Concat(m_varNames.Select(p => L(A(p.Key), A(p.Value)))));
            show("ECVs", m_ecvs.Select(p => L(I4(p.Key), A(p.Value))));
            show("recipes", m_recipes.Keys.Concat(m_fmtRecipes.Keys).Concat(m_enhancedRecipes.Keys).Select(A));
            show("load ports", m_ports.Select(p => L(A(p.Key), I4(p.Value))));
            show("carriers", m_carriers);
            show("process jobs", m_pjobs);
            show("control jobs", m_cjobs);
            show("substrates", m_substs);
        }

        public static int Main(string[] args)
        {
            string sCfg = null;
            int nPort = -1;
            for (int i = 0; i < args.Length; i++)
            {
                // The library's RunProcess passes the settings file's path unquoted.
                if (args[i] == "--port" && i + 1 < args.Length) nPort = int.Parse(args[++i]);
                else sCfg = sCfg == null ? args[i] : sCfg + " " + args[i];
            }
            if (sCfg == null)
            {
                Console.Error.WriteLine("usage: GemEngine.exe <settings file> [--port N]");
                return 2;
            }
            Engine engine = new Engine(sCfg, nPort);
            engine.Start();
            engine.Print("type: NAME [id=N] [value=N] <L <A \"text\"> <U1 1> <I4 -1>>, show, quit");
            for (string sLine; (sLine = Console.ReadLine()) != null;)
            {
                if (sLine.Trim() == "quit" || sLine.Trim() == "exit")
                {
                    engine.Dispose();
                    return 0;
                }
                engine.Execute(sLine);
            }
            // No more standard input (started in the background): serve until ended.
            Thread.Sleep(Timeout.Infinite);
            return 0;
        }
    }
}
