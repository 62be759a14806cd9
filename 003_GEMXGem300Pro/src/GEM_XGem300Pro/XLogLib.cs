/*
 * Binds native logging entry points by name from one DLL, each with the Cdecl calling convention,
 * and string arguments marshal with the default character set. Only InitializeLog and TerminateLog
 * return a status int; the Write calls report nothing back.
 */
using System.Runtime.InteropServices;
using XGemPro_XSock;

namespace GEM_XGem300Pro
{
    static class XLogLib
    {
        const string sLibraryName = "XLogCS_M40_01_64.dll";

        // Common
        [DllImport(sLibraryName, EntryPoint = "InitializeLog", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int InitializeLog(string sCfg);
        [DllImport(sLibraryName, EntryPoint = "TerminateLog", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int TerminateLog();
        [DllImport(sLibraryName, EntryPoint = "WriteAlarmLog", CallingConvention = CallingConvention.Cdecl)]
        internal static extern void WriteAlarmLog(int nAlarmId, string sLog);
        [DllImport(sLibraryName, EntryPoint = "WriteProcLog", CallingConvention = CallingConvention.Cdecl)]
        internal static extern void WriteProcLog(string sLog);

        [DllImport(sLibraryName, EntryPoint = "WriteDebugLog", CallingConvention = CallingConvention.Cdecl)]
        internal static extern void WriteDebugLog(string sKey, string sLog);

        /// <summary>
        /// The buffer is marked [In, Out] and its length is passed separately as nLen, which must
        /// not exceed the array length. WriteRecvLog below takes the same pair.
        /// </summary>
        [DllImport(sLibraryName, EntryPoint = "WriteSendLog", CallingConvention = CallingConvention.Cdecl)]
        internal static extern void WriteSendLog([In, Out] byte[] pfValue, int nLen);

        [DllImport(sLibraryName, EntryPoint = "WriteRecvLog", CallingConvention = CallingConvention.Cdecl)]
        internal static extern void WriteRecvLog([In, Out] byte[] pfValue, int nLen);
    }
}
