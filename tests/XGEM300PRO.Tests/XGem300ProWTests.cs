/*
 * Checks the XGem300ProW wrapper against XGem300ProEngine, whose Live list is read with Last() as
 * the engine the newest wrapper created. The tests raise engine callbacks by name and check what
 * the wrapper's events receive, count the registered callback pointers, and check that Dispose
 * releases the engine. The last test shows how per-job arrays are joined into one flat array.
 */
using System.Linq;
using XGEM300PRO.Library;
using Xunit;

public class XGem300ProWTests
{
    [Fact]
    public void EngineRaisesPlainAndArrayEventsThroughTheWrapper()
    {
        int nState = -1;
        int[] pnIds = null;
        string[] psVals = null;
        using (XGem300ProW w = new XGem300ProW())
        {
            w.OnGEMCommStateChanged += n => nState = n;
            w.OnGEMECVChanged += (n, ids, vals) => { pnIds = ids; psVals = vals; };
            // The values are raised while the wrapper is alive; the asserts come after disposal,
            // checking only the captured copies.
            XGem300ProEngine engine = XGem300ProEngine.Live.Last();
            engine.Raise("CLR_ON_GEM_COMM_STATE_CHANGED", 3);
            engine.Raise("CLR_ON_GEM_ECV_CHANGED", 2, new[] { 1001, 1002 }, new[] { "10", "abc" });
        }
        Assert.Equal(3, nState);
        Assert.Equal(new[] { 1001, 1002 }, pnIds);
        Assert.Equal(new[] { "10", "abc" }, psVals);
    }

    [Fact]
    public void EveryCallbackIsRegisteredWithItsOwnFunction()
    {
        using (new XGem300ProW())
        {
            var callbacks = XGem300ProEngine.Live.Last().Callbacks;
            // 135 entries, and 135 distinct non-zero pointers, mean no callback is left null or
            // shares a function with another.
            Assert.Equal(135, callbacks.Count);
            Assert.Equal(135, callbacks.Values.Where(p => p != 0).Distinct().Count());
        }
    }

    [Fact]
    public void DisposeDeletesTheEngineOnce()
    {
        XGem300ProW w = new XGem300ProW();
        XGem300ProEngine engine = XGem300ProEngine.Live.Last();
        w.Dispose();
        Assert.DoesNotContain(engine, XGem300ProEngine.Live);
        Assert.Empty(engine.Callbacks);
        // A second Dispose must not throw once the engine is already gone.
        w.Dispose();
    }

    [Fact]
    public void PJReqVerifyFlattensPerJobArraysByTheirCounts()
    {
        using (XGem300ProW w = new XGem300ProW())
        {
            string[] psMtrl = null, psSlot = null, psName = null;
            int[] pnValue = null;
            w.OnPJReqVerifyEx += (id, n, jobs, fmt, auto, order, mtrlCount, mtrl, slot, method, rcp, parCount, names, values) =>
            {
                psMtrl = mtrl; psSlot = slot; psName = names; pnValue = values;
            };
            int[] pnOne = { 1, 1 };
            // mtrlCount {2, 1} takes two items from the first job's array and one from the second,
            // so "X" is dropped: C1, C2, C3. Slots follow the same counts. parCount {0, 1} takes
            // nothing from PJ1 and "P" and 42 from PJ2.
            XGem300ProEngine.Live.Last().Raise("CLR_ON_PJ_REQ_VERIFY_EX", 7, 2, new[] { "PJ1", "PJ2" }, pnOne, pnOne, pnOne,
                new[] { 2, 1 }, new[] { new[] { "C1", "C2", "X" }, new[] { "C3" } }, new[] { new[] { "S1", "S2" }, new[] { "S3" } },
                pnOne, new[] { "R1", "R2" }, new[] { 0, 1 }, new[] { new string[0], new[] { "P" } }, new[] { new int[0], new[] { 42 } });
            Assert.Equal(new[] { "C1", "C2", "C3" }, psMtrl);
            Assert.Equal(new[] { "S1", "S2", "S3" }, psSlot);
            Assert.Equal(new[] { "P" }, psName);
            Assert.Equal(new[] { 42 }, pnValue);
        }
    }
}
