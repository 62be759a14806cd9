/*
 * Tests that a message keeps its header fields and its items through byte encoding and reload.
 * RoundTrip writes the header bytes and then the item stream into one buffer, and loads both into
 * a fresh message. The reader calls then walk the items in the order they were added. Other tests
 * check that a reader facing a different type, or the end, returns a negative code and leaves the
 * cursor where it was.
 */
using XSecsMsg_C40_02;
using Xunit;

public class XSecsMsgTests
{
    private static XSecsMsg RoundTrip(XSecsMsg msg)
    {
        // Runs before the length calls, so the lengths describe the encoded message.
        msg.MakeStream();
        int nHead = msg.GetHeadLength();
        int nLen = msg.GetMsgLength();
        byte[] buf = new byte[nHead + nLen];
        msg.GetHeaderBytes(buf, 0, nHead);
        msg.GetStream(buf, nHead, nLen);

        XSecsMsg back = new XSecsMsg();
        // Takes the header length from an empty message, so the test relies on the header having
        // one size for any message.
        int nIdx = back.GetHeadLength();
        back.SetHeaderBytes(buf, 0, nIdx);
        back.LoadStream(buf, nIdx, buf.Length - nIdx);
        return back;
    }

    [Fact]
    public void NestedMessageSurvivesBytesAndReload()
    {
        XSecsMsg msg = new XSecsMsg();
        msg.SetMsgName4Header("CMSSetCarrierInfo");
        msg.SetMsgType4Header(XSecsMsgType.XSMTYPE_REQUEST);
        msg.SetMsgId4Header(77);
        msg.SetValue4Header(-3);
        // The top list holds three items: the ASCII text, an inner list of two (U1 and I4), and
        // the U2.
        msg.SetListItem(3);
        msg.SetAsciiItem("CARRIER-01");
        msg.SetListItem(2);
        msg.SetU1Item(new byte[] { 1, 250 });
        msg.SetI4Item(new int[] { -123456 });
        msg.SetU2Item(new ushort[] { 65000 });

        XSecsMsg back = RoundTrip(msg);

        Assert.Equal("CMSSetCarrierInfo", back.GetMsgName4Header());
        Assert.Equal(XSecsMsgType.XSMTYPE_REQUEST, back.GetMsgType4Header());
        Assert.Equal(77, back.GetMsgId4Header());
        Assert.Equal(-3, back.GetValue4Header());

        int n = 0;
        string s = "";
        byte[] u1 = new byte[2];
        int[] i4 = new int[1];
        Assert.Equal(0, back.GetListItem(ref n));
        Assert.Equal(3, n);
        Assert.Equal(0, back.GetAsciiItem(ref s, ref n));
        Assert.Equal("CARRIER-01", s);
        Assert.Equal(0, back.GetListItem(ref n));
        Assert.Equal(2, n);
        Assert.Equal(0, back.GetU1Item(u1, ref n));
        Assert.Equal(new byte[] { 1, 250 }, u1);
        Assert.Equal(0, back.GetI4Item(i4, ref n));
        Assert.Equal(-123456, i4[0]);
        // The U2 is left unread; only its type is checked at the cursor.
        Assert.Equal(XSecsMsgTypeCodes.U2, back.GetCurrItemType());
        Assert.Contains("<A \"CARRIER-01\">", back.GetSecsLog());
    }

    [Fact]
    public void ReadersReportOtherTypeAndEndWithoutMoving()
    {
        XSecsMsg msg = new XSecsMsg();
        msg.SetAsciiItem("A");
        XSecsMsg back = RoundTrip(msg);

        byte[] u1 = new byte[1];
        int n = 0;
        string s = "";
        Assert.True(back.GetU1Item(u1, ref n) < 0);
        Assert.True(back.GetListItem(ref n) < 0);
        Assert.Equal(0, back.GetAsciiItem(ref s, ref n));
        Assert.Equal("A", s);
        Assert.True(back.GetAsciiItem(ref s, ref n) < 0);
        Assert.True(back.GetCurrItemType() < 0);
    }

    [Fact]
    public void EncodedItemsGoInWhole()
    {
        // Encodes items with no header, so their raw bytes can be inserted whole and decoded later
        // as a U4.
        XSecsMsg inner = new XSecsMsg();
        inner.SetListItem(1);
        inner.SetU4Item(new uint[] { 4000000000 });
        inner.MakeStream();
        byte[] items = new byte[inner.GetMsgLength()];
        inner.GetStream(items, 0, items.Length);

        XSecsMsg msg = new XSecsMsg();
        msg.SetUnknownItem(items);
        XSecsMsg back = RoundTrip(msg);

        Assert.Equal(items.Length, back.GetCurrUnknownItemSize());
        Assert.Contains("<U4 4000000000>", back.GetSecsLog());
    }

    private static class XSecsMsgTypeCodes
    {
        public const int U2 = 42;
    }
}
