/*
 * Plays the engine side for a real XGem300ProNet over loopback TCP. The Engine fixture is built
 * once for the whole class. It writes a minimal config pointing at its own listener, starts the
 * library, accepts its connection and reports state 4, so the library reaches Execute before any
 * test runs. Each test attaches a handler to the shared XGem, builds a message with Msg, frames
 * and sends it with Send, waits on its own m_fired, then checks the event's arguments against the
 * message body.
 */
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using GEM_XGem300Pro;
using XSecsMsg_C40_02;
using Xunit;

/// <summary>
/// The test plays the engine: a real XGem300ProNet connects to it over loopback TCP, and every
/// message takes the library's own way in (XSock, LXGemConnectMgr, the decoders) to its event.
/// </summary>
public class DecoderTests : IClassFixture<DecoderTests.Engine>
{
    public class Engine : IDisposable
    {
        public readonly XGem300ProNet XGem = new XGem300ProNet();
        private readonly TcpListener m_listener = new TcpListener(IPAddress.Loopback, 0);
        private readonly string m_dir = Path.Combine(Path.GetTempPath(), "DecoderTests." + Guid.NewGuid().ToString("N"));
        private readonly Socket m_socket;

        public Engine()
        {
            m_listener.Start();
            Directory.CreateDirectory(m_dir);
            string sCfg = Path.Combine(m_dir, "XGem.cfg");
            // Only the keys the library needs to connect are written: the engine address and port,
            // active mode, TCP/IP and a log folder inside m_dir.
            File.WriteAllText(sCfg, string.Format("[XGem]\r\nIP=127.0.0.1\r\nPort={0}\r\nActive=true\r\nTcpIp=true\r\n[Log]\r\nDirectory={1}\r\n",
                                                  ((IPEndPoint)m_listener.LocalEndpoint).Port, m_dir));
            Assert.Equal(0, XGem.Initialize(sCfg));
            Assert.Equal(0, XGem.Start());
            // Blocks until the library, started just above, connects to the listener.
            m_socket = m_listener.AcceptSocket();

            // The engine reports Execute; the object calls of the SECS message test need it.
            XSecsMsg msg = Msg("XGEMStateEvent", 0, 1);
            msg.SetU1Item(new byte[] { 4 });
            ManualResetEventSlim execute = new ManualResetEventSlim(false);
            // The handler is removed once Execute is seen, so later state events on the shared
            // XGem no longer reach it.
            OnXGEMStateEvent onState = nState => { if (nState == 4) execute.Set(); };
            XGem.OnXGEMStateEvent += onState;
            Send(msg);
            Assert.True(execute.Wait(10000), "no Execute");
            XGem.OnXGEMStateEvent -= onState;
        }

        /// <summary>
        /// The name and id go into the header. The body starts as a list of nItems items, filled by
        /// the Set calls that follow, in order.
        /// </summary>
        public static XSecsMsg Msg(string sName, int nId, int nItems)
        {
            XSecsMsg msg = new XSecsMsg();
            msg.SetMsgName4Header(sName);
            msg.SetMsgId4Header(nId);
            msg.SetListItem(nItems);
            return msg;
        }

        /// <summary>
        /// XSock's frame: little-endian total length (5 frame bytes included), 0xFF, header, body.
        /// </summary>
        public void Send(XSecsMsg msg)
        {
            // MakeStream comes first, since the header and body lengths are read after it.
            // Example: a 20-byte header and a 30-byte body give a 55-byte frame, with 55 written
            // at offset 0 and the header starting at offset 5.
            msg.MakeStream();
            int nHead = msg.GetHeadLength();
            int nBody = msg.GetMsgLength();
            byte[] buf = new byte[5 + nHead + nBody];
            BitConverter.GetBytes(buf.Length).CopyTo(buf, 0);
            buf[4] = 0xFF;
            msg.GetHeaderBytes(buf, 5, nHead);
            msg.GetStream(buf, 5 + nHead, nBody);
            m_socket.Send(buf);
        }

        public void Dispose()
        {
            // The library is stopped and closed before the socket and listener, and the folder is
            // deleted last, once nothing still writes logs into it.
            XGem.Stop();
            XGem.Close();
            m_socket.Close();
            m_listener.Stop();
            Directory.Delete(m_dir, true);
        }
    }

    private readonly Engine m_engine;
    /// <summary>
    /// A new test-class instance is made per test, so every test waits on its own unset event.
    /// </summary>
    private readonly ManualResetEventSlim m_fired = new ManualResetEventSlim(false);

    public DecoderTests(Engine engine)
    {
        m_engine = engine;
    }

    private void SendAndWait(XSecsMsg msg)
    {
        m_engine.Send(msg);
        Assert.True(m_fired.Wait(10000), "event not raised");
    }

    [Fact]
    public void GemSecsMessageBodyBecomesAnObject()
    {
        long[] args = null;
        // args[0] is the object made from the message body; the other three are the stream,
        // function and system byte from the first three I4 items.
        m_engine.XGem.OnSECSMessageReceived += (nObjectID, nS, nF, nSysbyte) => { args = new[] { nObjectID, nS, nF, nSysbyte }; m_fired.Set(); };
        XSecsMsg msg = Engine.Msg("SECSMessageReceived", 0, 4);
        msg.SetI4Item(new[] { 6 });
        msg.SetI4Item(new[] { 11 });
        msg.SetI4Item(new[] { 1234 });
        msg.SetListItem(2);
        msg.SetAsciiItem("LOT1");
        msg.SetU1Item(new byte[] { 7, 8 });

        SendAndWait(msg);

        Assert.Equal(new long[] { 6, 11, 1234 }, new[] { args[1], args[2], args[3] });
        long nCount = 0;
        string sLot = null;
        byte[] baValue = new byte[0];
        // The object is read in body order: first the list header with its count of 2, then LOT1,
        // then the U1 pair.
        Assert.Equal(0, m_engine.XGem.GetListItem(args[0], ref nCount));
        Assert.Equal(2, nCount);
        Assert.Equal(0, m_engine.XGem.GetStringItem(args[0], ref sLot));
        Assert.Equal("LOT1", sLot);
        Assert.Equal(0, m_engine.XGem.GetUint1Item(args[0], ref baValue));
        Assert.Equal(new byte[] { 7, 8 }, baValue);
        // The object is closed at the end so it is not held after the test.
        m_engine.XGem.CloseObject(args[0]);
    }

    [Fact]
    public void CmsRequestCarriesTheHeaderIdAsMsgId()
    {
        object[] args = null;
        m_engine.XGem.OnCMSReqCarrierIn += (nMsgId, sLocID, sCarrierID) => { args = new object[] { nMsgId, sLocID, sCarrierID }; m_fired.Set(); };
        XSecsMsg msg = Engine.Msg("CMSReqCarrierIn", 17, 2);
        msg.SetAsciiItem("LP1");
        msg.SetAsciiItem("CAR01");

        SendAndWait(msg);

        // The 17 set in the header with Msg reaches the handler as the long message id.
        Assert.Equal(new object[] { 17L, "LP1", "CAR01" }, args);
    }

    [Fact]
    public void PjCountComesFromTheListAndValuesFromOneI4Item()
    {
        object[] args = null;
        m_engine.XGem.OnPJReqSetRecipeVariableEx += (nMsgID, sPJobID, nRcpCount, psName, pnValue) => { args = new object[] { nMsgID, sPJobID, nRcpCount, psName, pnValue }; m_fired.Set(); };
        XSecsMsg msg = Engine.Msg("PJReqSetRecipeVariableEx", 5, 3);
        msg.SetAsciiItem("PJ1");
        msg.SetListItem(2);
        msg.SetAsciiItem("TEMP");
        msg.SetAsciiItem("TIME");
        msg.SetI4Item(new[] { 350, -20 });

        SendAndWait(msg);

        // The count 2 comes from the list of names, while both values come from one I4 item that
        // holds two values, not from two items.
        Assert.Equal(new object[] { 5L, "PJ1", 2L, new[] { "TEMP", "TIME" }, new long[] { 350, -20 } }, args);
    }

    [Fact]
    public void CjResponseReadsStateListAndNegativeResult()
    {
        object[] args = null;
        m_engine.XGem.OnCJRspGetJob += (sCJobID, nStartMethod, nCountPRJob, psPRJobID, nResult) => { args = new object[] { sCJobID, nStartMethod, nCountPRJob, psPRJobID, nResult }; m_fired.Set(); };
        XSecsMsg msg = Engine.Msg("CJRspGetJob", 0, 4);
        msg.SetAsciiItem("CJ1");
        msg.SetU1Item(new byte[] { 1 });
        msg.SetListItem(2);
        msg.SetAsciiItem("PJ1");
        msg.SetAsciiItem("PJ2");
        msg.SetI4Item(new[] { -3 });

        SendAndWait(msg);

        // The U1 start method is widened to a long, and the I4 result keeps its sign (-3).
        Assert.Equal(new object[] { "CJ1", 1L, 2L, new[] { "PJ1", "PJ2" }, -3L }, args);
    }

    [Fact]
    public void StsStateChangeHandsTheLocationFirst()
    {
        object[] args = null;
        m_engine.XGem.OnSTSTransportChanged += (sSubstLocID, sSubstrateID, nState) => { args = new object[] { sSubstLocID, sSubstrateID, nState }; m_fired.Set(); };
        XSecsMsg msg = Engine.Msg("STSTransportStateChanged", 0, 3);
        msg.SetAsciiItem("WAFER1");
        msg.SetAsciiItem("SLOT1");
        msg.SetU1Item(new byte[] { 2 });

        SendAndWait(msg);

        // The body carries the substrate ID before its location, but the event hands the location
        // first.
        Assert.Equal(new object[] { "SLOT1", "WAFER1", 2L }, args);
    }
}
