using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text.RegularExpressions;
using System.Threading;
using GEM_XGem300Pro;
using GemEngine;
using Xunit;

/// <summary>
/// Each test starts the engine stand-in with the shipped settings file on a free loopback port and
/// connects a real XGem300ProNet to it, which then has to reach Execute.
/// </summary>
public class EngineTests : IDisposable
{
    /// <summary>
    /// xUnit builds a new instance for every test, so every test gets its own folder and its own
    /// library object.
    /// </summary>
    private readonly string m_dir = Path.Combine(Path.GetTempPath(), "EngineTests." + Guid.NewGuid().ToString("N"));
    private readonly XGem300ProNet m_xgem = new XGem300ProNet();
    private Engine m_engine;
    /// <summary>
    /// -1 means the matching event has not fired yet; the handlers attached in Connect overwrite
    /// these with the latest reported value.
    /// </summary>
    private long m_xgemState = -1, m_commState = -1, m_controlState = -1;

    /// <summary>
    /// fActive false: the library listens, on a free port, and the stand-in connects to it.
    /// </summary>
    private void Connect(bool fTcpIp = true, bool fActive = true)
    {
        // Only the copy in m_dir is edited; the shipped file next to the test assembly stays as it
        // is.
        string sCfg = Path.Combine(m_dir, "XGem.cfg");
        string sText = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "XGem.cfg"));
        Directory.CreateDirectory(m_dir);
        // TcpIp=false switches the library to the shared-memory transport. VarPath is pointed at
        // vars, a folder that is not created here; VariableSetComesBackFromGetVariable relies on
        // it being missing at first.
        File.WriteAllText(sCfg, (fTcpIp ? sText : sText.Replace("TcpIp=true", "TcpIp=false")).Replace("Active=true", fActive ? "Active=true" : "Active=false").Replace("VarPath=.", "VarPath=vars"));
        // Binding to port 0 lets the system choose an unused port; the listener is stopped at once
        // so that only the number is kept.
        TcpListener free = new TcpListener(IPAddress.Loopback, 0);
        free.Start();
        int nFree = ((IPEndPoint)free.LocalEndpoint).Port;
        free.Stop();
        m_engine = new Engine(sCfg, fActive ? 0 : nFree) { Out = TextWriter.Null };
        m_engine.Start();
        // The engine's port is known only after Start, so the Port line is rewritten afterwards.
        // (?m) makes ^ match at each line start; for example "Port=5000" becomes "Port=" followed
        // by m_engine.Port.
        File.WriteAllText(sCfg, Regex.Replace(File.ReadAllText(sCfg), @"(?m)^Port=\d+", "Port=" + m_engine.Port));

        // The handlers are attached before Initialize and Start so that no early state change is
        // missed.
        m_xgem.OnXGEMStateEvent += n => m_xgemState = n;
        m_xgem.OnGEMCommStateChanged += n => m_commState = n;
        m_xgem.OnGEMControlStateChanged += n => m_controlState = n;
        Assert.Equal(0, m_xgem.Initialize(sCfg));
        Assert.Equal(0, m_xgem.Start());
        Until(() => m_xgemState == 4 && m_commState == 1 && m_controlState == 1);
    }

    private static void Until(Func<bool> fnDone)
    {
        // Polls at most 500 times, 20 ms apart (about 10 s), and stops early once fnDone holds;
        // the final assert turns a timeout into the "timed out" failure.
        for (int i = 0; i < 500 && !fnDone(); i++) Thread.Sleep(20);
        Assert.True(fnDone(), "timed out");
    }

    public void Dispose()
    {
        m_xgem.Stop();
        m_xgem.Close();
        if (m_engine != null) m_engine.Dispose();
        // An IOException from Delete is ignored, so a file still held open does not fail a test
        // that has already passed.
        try { Directory.Delete(m_dir, true); } catch (IOException) { }
    }

    [Fact]
    public void EstablishAndControlRequestsChangeTheReportedStates()
    {
        Connect();
        // Each request returns 0 as soon as it is sent. The new comm or control state arrives
        // later as an event, which is why every step waits with Until.
        Assert.Equal(0, m_xgem.GEMSetEstablish(1));
        Until(() => m_commState == 2);
        Assert.Equal(0, m_xgem.GEMReqRemote());
        Until(() => m_controlState == 5);
        Assert.Equal(0, m_xgem.GEMReqOffline());
        Until(() => m_controlState == 1);
    }

    [Fact]
    public void VariableSetComesBackFromGetVariable()
    {
        Connect();
        Assert.Equal(0, m_xgem.GEMSetVariable(2, new long[] { 1001, 1002 }, new[] { "10", "abc" }));
        // The VIDs are asked for in reverse order; the assert shows that values come back in the
        // order requested, not the order set.
        long[] pnVids = { 1002, 1001 };
        string[] psValues = new string[2];
        Assert.Equal(0, m_xgem.GEMGetVariable(2, ref pnVids, ref psValues));
        Assert.Equal(new[] { "abc", "10" }, psValues);

        // A file-memory I4 variable that the engine reports: its value goes to <VarPath>/001500.
        m_engine.Execute("GEMGetAttributeV <L <L <I4 1500> <A V1500> <U1 0> <U1 3> <U1 28> <I4 4> <I4 0>>>");
        // -10026 is treated as "not yet": the loop below calls GEMSetVariableEx again while that
        // result comes back, and the first other result ends the wait. The || short-circuit stops
        // calling once nRet has changed.
        long nObjectID = 0, nRet = -10026;
        Assert.Equal(0, m_xgem.MakeObject(ref nObjectID));
        Assert.Equal(0, m_xgem.SetInt4Item(nObjectID, 12345));
        Until(() => nRet != -10026 || (nRet = m_xgem.GEMSetVariableEx(nObjectID, 1500)) != -10026);
        // <VarPath> does not exist yet, so the write fails and says so.
        Assert.NotEqual(0, nRet);
        Directory.CreateDirectory(Path.Combine(m_dir, "vars"));
        Assert.Equal(0, m_xgem.MakeObject(ref nObjectID));
        Assert.Equal(0, m_xgem.SetInt4Item(nObjectID, 12345));
        Assert.Equal(0, m_xgem.GEMSetVariableEx(nObjectID, 1500));
        // The value lands in a file named by the VID padded to six digits; the expected bytes are
        // compared as a whole.
        Assert.Equal(new byte[] { 0x71, 4, 0, 0, 0x30, 0x39 }, File.ReadAllBytes(Path.Combine(m_dir, "vars", "001500")));
    }

    [Fact]
    public void CarrierIsKeptBoundAndDeleted()
    {
        Connect();
        string sRsp = null, sDeleted = null, sCarrierID = "";
        long nMsgId = 0, nCount = 0;
        m_xgem.OnCMSRspBind += (sLocID, sCarrier, nResult) => sRsp = sLocID + "/" + sCarrier + "/" + nResult;
        m_xgem.OnCMSCarrierDeleted += sCarrier => sDeleted = sCarrier;

        // CAR01 is stored directly and CAR02 comes in through a bind request, so the listing must
        // hold both carriers, with CAR01 at index 0.
        Assert.Equal(0, m_xgem.CMSSetCarrierInfo("CAR01", "LP1", 1, 2, 0, "1100", 1, new[] { "LOT1" }, new[] { "W1" }, "PRODUCT"));
        Assert.Equal(0, m_xgem.CMSReqBind("LP2", "CAR02", "0000"));
        Until(() => sRsp == "LP2/CAR02/0");
        Assert.Equal(0, m_xgem.CMSGetAllCarrierInfo(ref nMsgId, ref nCount));
        Assert.Equal(2, nCount);
        Assert.Equal(0, m_xgem.GetCarrierID(nMsgId, 0, ref sCarrierID));
        Assert.Equal("CAR01", sCarrierID);
        // The listing is reached through nMsgId; GetCarrierClose ends its use once the entry has
        // been read.
        Assert.Equal(0, m_xgem.GetCarrierClose(nMsgId));

        Assert.Equal(0, m_xgem.CMSDelCarrierInfo("CAR01"));
        Until(() => sDeleted == "CAR01");
    }

    [Fact]
    public void ProcessJobIsKeptAndItsStateReported()
    {
        Connect();
        string sState = null, sPJobID = "";
        long nObjID = 0, nCount = 0;
        m_xgem.OnPJStateChanged += (sJob, nState) => sState = sJob + "/" + nState;

        // After PJSetJobInfo the job is listed straight away with no wait, while PJSetState is
        // confirmed only by the later OnPJStateChanged event.
        Assert.Equal(0, m_xgem.PJSetJobInfo("PJ1", 14, 1, 1, 1, new[] { "CAR01" }, new[] { "1,2" }, 1, "RCP1", 1, new[] { "TEMP" }, new[] { "100" }));
        Assert.Equal(0, m_xgem.PJGetAllJobInfo(ref nObjID, ref nCount));
        Assert.Equal(1, nCount);
        Assert.Equal(0, m_xgem.GetPRJobID(nObjID, 0, ref sPJobID));
        Assert.Equal("PJ1", sPJobID);
        Assert.Equal(0, m_xgem.GetPRJobClose(nObjID));

        Assert.Equal(0, m_xgem.PJSetState("PJ1", 3));
        Until(() => sState == "PJ1/3");
    }

    [Fact]
    public void ControlJobAndSubstrateAreKeptAndQueried()
    {
        Connect();
        string sCreated = null, sCJobID = "", sSubstrateID = "", sLocID = "";
        long nObjID = 0, nCount = 0, nAttr = 0;
        // Only the first process job ID is recorded, which is enough for the one-job request
        // below.
        m_xgem.OnCJCreated += (sJob, nStartMethod, nPRJobs, psPRJobIDs) => sCreated = sJob + "/" + psPRJobIDs[0];

        Assert.Equal(0, m_xgem.CJReqCreate("CJ1", 1, 1, new[] { "PJ1" }));
        Until(() => sCreated == "CJ1/PJ1");
        Assert.Equal(0, m_xgem.CJGetAllJobInfo(ref nObjID, ref nCount));
        Assert.Equal(1, nCount);
        Assert.Equal(0, m_xgem.GetCtrlJobID(nObjID, 0, ref sCJobID));
        Assert.Equal("CJ1", sCJobID);

        Assert.Equal(0, m_xgem.STSSetSubstrateInfo("LP1-01", "W1", 1, 2, 0));
        Assert.Equal(0, m_xgem.STSGetAllSubstrateInfo(ref nObjID, ref nCount));
        Assert.Equal(0, m_xgem.GetSubstrateID(nObjID, 0, ref sSubstrateID));
        Assert.Equal("W1", sSubstrateID);
        // OpenGEMObject is accepted with any non-negative result, unlike the other calls, which
        // must return exactly 0. nObjID is reused for the substrate object.
        Assert.True(m_xgem.OpenGEMObject(ref nObjID, "Substrate", "W1") >= 0);
        Assert.Equal(0, m_xgem.GetAttrData(ref nAttr, nObjID, "SubstLocID"));
        Assert.Equal(0, m_xgem.GetStringItem(nAttr, ref sLocID));
        Assert.Equal("LP1-01", sLocID);
    }

    [Fact]
    public void HostRequestsTypedIntoTheEngineRaiseTheirEvents()
    {
        Connect();
        string sCarrierIn = null, sCommand = null;
        long nOnlineMsgId = 0;
        m_xgem.OnCMSReqCarrierIn += (nMsgId, sLocID, sCarrierID) => sCarrierIn = nMsgId + "/" + sLocID + "/" + sCarrierID;
        m_xgem.OnGEMReqRemoteCommand += (nMsgId, sRcmd, nCount, psNames, psValues) => sCommand = sRcmd + "/" + psNames[0] + "=" + psValues[0];
        m_xgem.OnGEMReqOnline += (nMsgId, nFrom, nTo) => nOnlineMsgId = nMsgId;

        Assert.True(m_engine.Execute("CMSReqCarrierIn id=7 <L <A \"LP1\"> <A CAR01>>"));
        Until(() => sCarrierIn == "7/LP1/CAR01");
        // A burst of requests is handled as it comes, not one per poll of the receive loops.
        Stopwatch sw = Stopwatch.StartNew();
        for (int i = 8; i <= 17; i++)
            Assert.True(m_engine.Execute("CMSReqCarrierIn id=" + i + " <L <A \"LP1\"> <A CAR01>>"));
        Until(() => sCarrierIn == "17/LP1/CAR01");
        Assert.True(sw.ElapsedMilliseconds < 500, sw.ElapsedMilliseconds + " ms");
        Assert.True(m_engine.Execute("GEMReqRemoteCommand <L <A START> <L <A PPID>> <L <A RCP1>>>"));
        Until(() => sCommand == "START/PPID=RCP1");

        // The application's answer to a host request changes what the engine reports.
        Assert.True(m_engine.Execute("GEMReqOnline id=5 <L <U1 1> <U1 5>>"));
        // The id the engine gave the request (5) must be echoed in GEMRspOnline; a result of 0
        // then leads the engine to report control state 5.
        Until(() => nOnlineMsgId == 5);
        Assert.Equal(0, m_xgem.GEMRspOnline(5, 0));
        Until(() => m_controlState == 5);
        // -1 is the documented result of a failed carrier out.
        Assert.Equal(0, m_xgem.CMSRspCarrierOut(18, "LP1", "CAR01", -1, 0, null, null));
    }

    [Fact]
    public void StopAndCloseEndTheConnection()
    {
        Connect();
        // The engine sees the connection a little after the library reports its states, so the
        // test waits for IsConnected before stopping.
        Until(() => m_engine.IsConnected);
        Assert.Equal(0, m_xgem.Stop());
        Until(() => !m_engine.IsConnected);
        Assert.Equal(0, m_xgem.Close());
        // After Close, requests are refused with a non-zero result.
        Assert.NotEqual(0, m_xgem.GEMSetEstablish(1));
    }

    [Fact]
    public void PassiveLinkTakesNoConnectionAfterStopAndCloseEndsItsThreads()
    {
        Connect(fActive: false);
        Assert.Equal(0, m_xgem.Stop());
        m_xgemState = -1;
        Thread.Sleep(2000);
        Assert.Equal(-1, m_xgemState);
        Assert.False(m_engine.IsConnected);
        Assert.Equal(0, m_xgem.Close());
        // Mono names a thread's task after its managed name: XNetConnect's "notifyThread:<peer>".
        Until(() => !Directory.GetDirectories("/proc/self/task").Any(d => File.ReadAllText(d + "/comm").StartsWith("notifyThread")));
    }

    [Fact]
    public void SharedMemoryLinkReachesExecute()
    {
        // fTcpIp false, so the link runs over the XSmNet transport; the empty value for VID 1 only
        // shows that the request made the round trip.
        Connect(false);
        long[] pnVids = { 1 };
        string[] psValues = new string[1];
        Assert.Equal(0, m_xgem.GEMGetVariable(1, ref pnVids, ref psValues));
        Assert.Equal("", psValues[0]);
    }
}
