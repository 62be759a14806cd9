// Stand-in for the native functions the wrapper's mixed-mode module calls, which are outside code
// and not available here: the C runtime's new, free and delete, the Win32 critical section
// (_RTL_CRITICAL_SECTION, InitializeCriticalSection, DeleteCriticalSection) and the engine's
// create and delete exports. Memory comes from the process heap; the engine is the managed
// stand-in XGem300ProEngine behind a native IXGem300Pro block.
using System;
using System.Runtime.InteropServices;

/// <summary>
/// Stands for the Win32 lock. It holds a handle to the object the lock is taken on.
/// </summary>
internal struct _RTL_CRITICAL_SECTION
{
    internal nint m_hLock;
}

internal static unsafe class Class40Wrapper
{
    internal static void* @new(ulong nSize)
    {
        return (void*)Marshal.AllocHGlobal((nint)nSize);
    }

    internal static void delete(void* p)
    {
        Marshal.FreeHGlobal((nint)p);
    }

    internal static void free(void* p)
    {
        Marshal.FreeHGlobal((nint)p);
    }

    internal static void InitializeCriticalSection(_RTL_CRITICAL_SECTION* pCrSection)
    {
        pCrSection->m_hLock = GCHandle.ToIntPtr(GCHandle.Alloc(new object()));
    }

    internal static void DeleteCriticalSection(_RTL_CRITICAL_SECTION* pCrSection)
    {
        GCHandle.FromIntPtr(pCrSection->m_hLock).Free();
        pCrSection->m_hLock = 0;
    }

    internal static IXGem300Pro* __CreateXGem300Pro()
    {
        IXGem300Pro* pLib = (IXGem300Pro*)@new((ulong)sizeof(IXGem300Pro));
        pLib->m_hEngine = GCHandle.ToIntPtr(GCHandle.Alloc(new XGem300ProEngine()));
        return pLib;
    }

    internal static void __DeleteXGem300ProWithDialog(IXGem300Pro* pLib)
    {
        GCHandle hEngine = GCHandle.FromIntPtr(pLib->m_hEngine);
        ((XGem300ProEngine)hEngine.Target).Delete();
        hEngine.Free();
        delete(pLib);
    }
}
