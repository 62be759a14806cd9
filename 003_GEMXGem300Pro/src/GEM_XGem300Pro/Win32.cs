using System;
using System.Runtime.InteropServices;
using System.Text;

namespace GEM_XGem300Pro
{
    /// <summary>
    /// Message data of WM_COPYDATA, passed by reference in lParam.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    internal struct COPYDATASTRUCT
    {
        public IntPtr dwData;
        public int cbData;
        public IntPtr lpData;
    }

    /// <summary>
    /// Windows system calls used for the process-check events and for asking a running driver to
    /// quit. Handles of windows are kept as int, as the callers use them.
    /// </summary>
    internal static class Win32
    {
        public const uint EVENT_ALL_ACCESS = (uint)SyncObjectAccess.EVENT_ALL_ACCESS;

        /// <summary>
        /// WM_COPYDATA payload whose lpData comes from LocalAlloc; Dispose frees it.
        /// </summary>
        [StructLayout(LayoutKind.Sequential)]
        internal struct CopyDataStruct : IDisposable
        {
            public IntPtr dwData;
            public int cbData;
            public IntPtr lpData;

            public void Dispose()
            {
                if (lpData != IntPtr.Zero)
                {
                    LocalFree(lpData);
                    lpData = IntPtr.Zero;
                }
            }
        }

        [DllImport("kernel32", CharSet = CharSet.Ansi)]
        public static extern IntPtr OpenEvent(uint dwDesiredAccess, bool bInheritHandle, string lpName);

        [DllImport("kernel32", CharSet = CharSet.Ansi)]
        public static extern IntPtr CreateEvent(IntPtr lpEventAttributes, bool bManualReset, bool bInitialState, string lpName);

        [DllImport("kernel32")]
        public static extern bool CloseHandle(IntPtr hObject);

        [DllImport("kernel32")]
        public static extern IntPtr LocalAlloc(int uFlags, int uBytes);

        [DllImport("kernel32")]
        public static extern IntPtr LocalFree(IntPtr hMem);

        [DllImport("user32", CharSet = CharSet.Ansi)]
        public static extern int FindWindow(string lpClassName, string lpWindowName);

        [DllImport("user32", CharSet = CharSet.Ansi)]
        public static extern int GetWindowText(int hWnd, StringBuilder lpString, int nMaxCount);

        [DllImport("user32")]
        public static extern int GetWindow(int hWnd, int uCmd);

        [DllImport("user32")]
        public static extern IntPtr SendMessage(IntPtr hWnd, int Msg, IntPtr wParam, ref CopyDataStruct lParam);
    }
}
