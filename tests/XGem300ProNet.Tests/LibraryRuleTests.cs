using System.Threading;
using GEM_XGem300Pro;
using XSecsMsg_C40_02;
using Xunit;

/// <summary>
/// The rules the library's calls rest on: the Execute gate, the reply wait and its timeout, and the
/// checks of the receive-data lookups. The test plays the engine as DecoderTests does.
/// </summary>
public class LibraryRuleTests : IClassFixture<DecoderTests.Engine>
{
    private readonly DecoderTests.Engine m_engine;

    public LibraryRuleTests(DecoderTests.Engine engine)
    {
        m_engine = engine;
    }

    [Fact]
    public void CallsBeforeExecuteReturnDisconnected()
    {
        XGem300ProNet xgem = new XGem300ProNet();
        long nMsgId = 0, nCount = 0;
        string sCarrierID = null;

        Assert.Equal(-10008, xgem.CMSReqCarrierIn("LP1", "CARRIER1"));
        Assert.Equal(-10008, xgem.CMSGetAllCarrierInfo(ref nMsgId, ref nCount));
        Assert.Equal(-10008, xgem.GetCarrierID(1, 0, ref sCarrierID));
    }

    [Fact]
    public void ReplyAckIsReturnedAndSilenceTimesOut()
    {
        long[] pnVID = { 1001 };
        string[] psValue = new string[1];
        new Thread(() =>
        {
            Thread.Sleep(500);
            XSecsMsg reply = new XSecsMsg();
            reply.SetMsgName4Header("GEMGetVariable");
            reply.SetValue4Header(-7);
            m_engine.Send(reply);
        }).Start();

        Assert.Equal(-7, m_engine.XGem.GEMGetVariable(1, ref pnVID, ref psValue));
        Assert.Equal(-20023, m_engine.XGem.GEMGetVariable(1, ref pnVID, ref psValue));
    }

    [Fact]
    public void ReadersRefuseAnUnknownReplyAndBadArguments()
    {
        string sCarrierID = null;
        Assert.Equal(-10018, m_engine.XGem.GetCarrierID(987654, 0, ref sCarrierID));
        Assert.Equal(-10020, m_engine.XGem.CMSReqCarrierIn("", "CARRIER1"));
    }
}
