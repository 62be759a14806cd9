// Stand-in for the native GEM engine behind the wrapper (the IXGem300Pro object), which is not
// rebuilt here. It keeps the callbacks the wrapper registers, by the name of their callback type,
// and can call each one as the engine would: numbers and strings as they are, arrays as native
// blocks (int, byte, char* and pointer-to-block for arrays of arrays) that live only for the call.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

/// <summary>
/// The native engine object. It holds a handle to its managed stand-in.
/// </summary>
internal struct IXGem300Pro
{
    internal nint m_hEngine;

    internal void SetCallback(string sName, nint pfnCallback)
    {
        ((XGem300ProEngine)GCHandle.FromIntPtr(m_hEngine).Target).Callbacks[sName] = pfnCallback;
    }
}

public class XGem300ProEngine
{
    private static readonly List<XGem300ProEngine> s_Live = new List<XGem300ProEngine>();

    /// <summary>
    /// The registered callbacks: callback type name (CLR_ON_...) to native function pointer.
    /// </summary>
    public Dictionary<string, nint> Callbacks { get; } = new Dictionary<string, nint>();

    /// <summary>
    /// The engines created and not yet deleted, oldest first.
    /// </summary>
    public static XGem300ProEngine[] Live
    {
        get { lock (s_Live) { return s_Live.ToArray(); } }
    }

    internal XGem300ProEngine()
    {
        lock (s_Live) { s_Live.Add(this); }
    }

    internal void Delete()
    {
        Callbacks.Clear();
        lock (s_Live) { s_Live.Remove(this); }
    }

    /// <summary>
    /// Calls the callback registered under sCallback with args. An int[], byte[], string[] or an
    /// array of such arrays is handed over as a native block.
    /// </summary>
    public void Raise(string sCallback, params object[] args)
    {
        Type type = typeof(XGem300ProEngine).Assembly.GetType(sCallback, true);
        Delegate callback = Marshal.GetDelegateForFunctionPointer(Callbacks[sCallback], type);
        List<nint> blocks = new List<nint>();
        try
        {
            object[] native = new object[args.Length];
            for (int i = 0; i < args.Length; i++)
            {
                native[i] = args[i] is Array a ? Block(a, blocks) : args[i];
            }
            callback.DynamicInvoke(native);
        }
        finally
        {
            foreach (nint p in blocks)
            {
                Marshal.FreeHGlobal(p);
            }
        }
    }

    private static nint Block(Array a, List<nint> blocks)
    {
        int nSize = a is byte[] ? 1 : a is int[] ? 4 : IntPtr.Size;
        nint p = Marshal.AllocHGlobal(Math.Max(1, a.Length * nSize));
        blocks.Add(p);
        for (int i = 0; i < a.Length; i++)
        {
            object v = a.GetValue(i);
            if (v is byte b)
            {
                Marshal.WriteByte(p, i, b);
            }
            else if (v is int n)
            {
                Marshal.WriteInt32(p, i * 4, n);
            }
            else if (v is string s)
            {
                nint ps = Marshal.StringToHGlobalAnsi(s);
                blocks.Add(ps);
                Marshal.WriteIntPtr(p, i * nSize, ps);
            }
            else
            {
                Marshal.WriteIntPtr(p, i * nSize, Block((Array)v, blocks));
            }
        }
        return p;
    }
}
