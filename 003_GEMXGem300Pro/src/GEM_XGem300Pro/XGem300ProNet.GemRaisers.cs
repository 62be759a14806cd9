using System;
using System.Collections.Generic;
using System.Text;
using System.Runtime.InteropServices;

namespace GEM_XGem300Pro
{

    public partial class XGem300ProNet
    {

        /// <summary>
        /// Gets the current Binary type of the specified Binary object
        /// </summary>
        /// <param name="nObjectID">
        /// The object identifier containing the Binary item.
        /// </param>
        /// <param name="pnValue">
        /// The specified Binary item
        /// </param>
        /// <returns>
        ///   <list type="table">
        ///     <listheader>
        ///       <term>Returns</term>
        ///       <description>Description</description>
        ///     </listheader>
        ///     <item>
        ///       <term>0</term>
        ///       <description>Successful completion</description>
        ///     </item>
        ///     <item>
        ///       <term>-10009</term>
        ///       <description>Not initialize GEM interface</description>
        ///     </item>
        ///     <item>
        ///       <term>-10020</term>
        ///       <description>Invailed parameter</description>
        ///     </item>
        ///   </list>
        /// </returns>
        public long GetBinaryItem(long nObjectID, ref byte[] pnValue)
        {
            // Pattern shared by every typed getter: take the lock, check inputs in order, call the
            // driver, release, return the code. The checks are: driver not created gives
            // eNOT_INIT_DRIVER, a negative object id gives eInvalidParam, and a null output array
            // gives eInvalidParam. The first check that fails decides the code, and the driver is
            // never called in that case. A non-null array is passed by ref, so the driver may
            // replace it. The caller should read the array back from the ref argument rather than
            // keep the old reference.
            long result = 0;
            AccessData("XGem.GetBinaryItem");
            // The null check on m_pXGemProc comes first, so the driver member is never touched
            // before it is checked.
            if (m_pXGemProc == null) { result = (long)_eErrIdx.eNOT_INIT_DRIVER; }
            else if (nObjectID < 0) { result = (long)_eErrIdx.eInvalidParam; }
            else if (pnValue == null) { result = (long)_eErrIdx.eInvalidParam; }
            else { result = m_pXGemProc.GetBinaryItem(nObjectID, ref pnValue); }
            ReleaseData("XGem.GetBinaryItem");
            return result;
        }

        /// <summary>
        /// Gets the current boolean type of the specified boolean object.
        /// </summary>
        /// <param name="nObjectID">
        /// The object identifier containing the boolean item.
        /// </param>
        /// <param name="pnValue">
        /// The specified boolean item.
        /// </param>
        /// <returns>
        ///   <list type="table">
        ///     <listheader>
        ///       <term>Returns</term>
        ///       <description>Description</description>
        ///     </listheader>
        ///     <item>
        ///       <term>0</term>
        ///       <description>Successful completion</description>
        ///     </item>
        ///     <item>
        ///       <term>-10009</term>
        ///       <description>Not initialize GEM interface</description>
        ///     </item>
        ///     <item>
        ///       <term>-10020</term>
        ///       <description>Invailed parameter</description>
        ///     </item>
        ///   </list>
        /// </returns>
        public long GetBoolItem(long nObjectID, ref bool[] pnValue)
        {
            long result = 0;
            AccessData("XGem.GetBoolItem");
            if (m_pXGemProc == null) { result = (long)_eErrIdx.eNOT_INIT_DRIVER; }
            else if (nObjectID < 0) { result = (long)_eErrIdx.eInvalidParam; }
            else if (pnValue == null) { result = (long)_eErrIdx.eInvalidParam; }
            else
            {
                result = m_pXGemProc.GetBoolItem(nObjectID, ref pnValue);
            }
            ReleaseData("XGem.GetBoolItem");
            return result;
        }

        /// <summary>
        /// Gets the current unsigned 1 byte interger of the specified object.
        /// </summary>
        /// <param name="nObjectID">
        /// The object identifier containing the unsigned 1 byte inerger. 
        /// </param>
        /// <param name="pnValue">
        /// The specified unsigned 1 byte inerger. 
        /// </param>
        /// <returns>
        ///   <list type="table">
        ///     <listheader>
        ///       <term>Returns</term>
        ///       <description>Description</description>
        ///     </listheader>
        ///     <item>
        ///       <term>0</term>
        ///       <description>Successful completion</description>
        ///     </item>
        ///     <item>
        ///       <term>-10009</term>
        ///       <description>Not initialize GEM interface</description>
        ///     </item>
        ///     <item>
        ///       <term>-10020</term>
        ///       <description>Invailed parameter</description>
        ///     </item>
        ///   </list>
        /// </returns>
        public long GetUint1Item(long nObjectID, ref byte[] pnValue)
        {
            long result = 0;
            AccessData("XGem.GetUint1Item");
            if (m_pXGemProc == null) { result = (long)_eErrIdx.eNOT_INIT_DRIVER; }
            else if (nObjectID < 0) { result = (long)_eErrIdx.eInvalidParam; }
            else if (pnValue == null) { result = (long)_eErrIdx.eInvalidParam; }
            else
            {
                result = m_pXGemProc.GetUint1Item(nObjectID, ref pnValue);
            }
            ReleaseData("XGem.GetUint1Item");
            return result;
        }

        /// <summary>
        /// Gets the current unsigned 2 bytes interger of the specified object.
        /// </summary>
        /// <param name="nObjectID">
        /// The object identifier containing the unsigned 2 bytes inerger.
        /// </param>
        /// <param name="pnValue">
        /// The specified unsigned 2 bytes inerger.
        /// </param>
        /// <returns>
        ///   <list type="table">
        ///     <listheader>
        ///       <term>Returns</term>
        ///       <description>Description</description>
        ///     </listheader>
        ///     <item>
        ///       <term>0</term>
        ///       <description>Successful completion</description>
        ///     </item>
        ///     <item>
        ///       <term>-10009</term>
        ///       <description>Not initialize GEM interface</description>
        ///     </item>
        ///     <item>
        ///       <term>-10020</term>
        ///       <description>Invailed parameter</description>
        ///     </item>
        ///   </list>
        /// </returns>
        public long GetUint2Item(long nObjectID, ref ushort[] pnValue)
        {
            long result = 0;
            AccessData("XGem.GetUint2Item");
            if (m_pXGemProc == null) { result = (long)_eErrIdx.eNOT_INIT_DRIVER; }
            else if (nObjectID < 0) { result = (long)_eErrIdx.eInvalidParam; }
            else if (pnValue == null) { result = (long)_eErrIdx.eInvalidParam; }
            else
            {
                result = m_pXGemProc.GetUint2Item(nObjectID, ref pnValue);
            }
            ReleaseData("XGem.GetUint2Item");
            return result;
        }

        /// <summary>
        /// Gets the current unsigned 4 bytes interger of the specified object.
        /// </summary>
        /// <param name="nObjectID">
        /// The object identifier containing the unsigned 4 bytes inerger.
        /// </param>
        /// <param name="prValue">
        /// The specified unsigned 4 bytes inerger.
        /// </param>
        /// <returns>
        ///   <list type="table">
        ///     <listheader>
        ///       <term>Returns</term>
        ///       <description>Description</description>
        ///     </listheader>
        ///     <item>
        ///       <term>0</term>
        ///       <description>Successful completion</description>
        ///     </item>
        ///     <item>
        ///       <term>-10009</term>
        ///       <description>Not initialize GEM interface</description>
        ///     </item>
        ///     <item>
        ///       <term>-10020</term>
        ///       <description>Invailed parameter</description>
        ///     </item>
        ///   </list>
        /// </returns>
        public long GetUint4Item(long nObjectID, ref uint[] prValue)
        {
            long result = 0;
            AccessData("XGem.GetUint4Item");
            if (m_pXGemProc == null) { result = (long)_eErrIdx.eNOT_INIT_DRIVER; }
            else if (nObjectID < 0) { result = (long)_eErrIdx.eInvalidParam; }
            else if (prValue == null) { result = (long)_eErrIdx.eInvalidParam; }
            else
            {
                result = m_pXGemProc.GetUint4Item(nObjectID, ref prValue);
            }
            ReleaseData("XGem.GetUint4Item");
            return result;
        }

        /// <summary>
        /// Gets the current unsigned 8 bytes interger of the specified object.
        /// </summary>
        /// <param name="nObjectID">
        /// The object identifier containing the unsigned 8 bytes inerger.
        /// </param>
        /// <param name="prValue">
        /// The specified unsigned 8 bytes inerger.
        /// </param>
        /// <returns>
        ///   <list type="table">
        ///     <listheader>
        ///       <term>Returns</term>
        ///       <description>Description</description>
        ///     </listheader>
        ///     <item>
        ///       <term>0</term>
        ///       <description>Successful completion</description>
        ///     </item>
        ///     <item>
        ///       <term>-10009</term>
        ///       <description>Not initialize GEM interface</description>
        ///     </item>
        ///     <item>
        ///       <term>-10020</term>
        ///       <description>Invailed parameter</description>
        ///     </item>
        ///   </list>
        /// </returns>
        public long GetUint8Item(long nObjectID, ref ulong[] prValue)
        {
            long result = 0;
            AccessData("XGem.GetUint8Item");
            if (m_pXGemProc == null) { result = (long)_eErrIdx.eNOT_INIT_DRIVER; }
            else if (nObjectID < 0) { result = (long)_eErrIdx.eInvalidParam; }
            else if (prValue == null) { result = (long)_eErrIdx.eInvalidParam; }
            else
            {
                result = m_pXGemProc.GetUint8Item(nObjectID, ref prValue);
            }
            ReleaseData("XGem.GetUint8Item");
            return result;
        }

        /// <summary>
        /// Gets the current signed 1 byte interger of the specified object.
        /// </summary>
        /// <param name="nObjectID">
        /// The object identifier containing the signed 1 byte inerger.
        /// </param>
        /// <param name="pnValue">
        /// The specified signed 1 byte inerger.
        /// </param>
        /// <returns>
        ///   <list type="table">
        ///     <listheader>
        ///       <term>Returns</term>
        ///       <description>Description</description>
        ///     </listheader>
        ///     <item>
        ///       <term>0</term>
        ///       <description>Successful completion</description>
        ///     </item>
        ///     <item>
        ///       <term>-10009</term>
        ///       <description>Not initialize GEM interface</description>
        ///     </item>
        ///     <item>
        ///       <term>-10020</term>
        ///       <description>Invailed parameter</description>
        ///     </item>
        ///   </list>
        /// </returns>
        public long GetInt1Item(long nObjectID, ref sbyte[] pnValue)
        {
            long result = 0;
            AccessData("XGem.GetInt1Item");
            if (m_pXGemProc == null) { result = (long)_eErrIdx.eNOT_INIT_DRIVER; }
            else if (nObjectID < 0) { result = (long)_eErrIdx.eInvalidParam; }
            else if (pnValue == null) { result = (long)_eErrIdx.eInvalidParam; }
            else
            {
                result = m_pXGemProc.GetInt1Item(nObjectID, ref pnValue);
            }
            ReleaseData("XGem.GetInt1Item");
            return result;
        }

        /// <summary>
        /// Gets the current signed 2 bytes interger of the specified object.
        /// </summary>
        /// <param name="nObjectID">
        /// The object identifier containing the signed 2 bytes inerger.
        /// </param>
        /// <param name="pnValue">
        /// The specified signed 2 bytes inerger.
        /// </param>
        /// <returns>
        ///   <list type="table">
        ///     <listheader>
        ///       <term>Returns</term>
        ///       <description>Description</description>
        ///     </listheader>
        ///     <item>
        ///       <term>0</term>
        ///       <description>Successful completion</description>
        ///     </item>
        ///     <item>
        ///       <term>-10009</term>
        ///       <description>Not initialize GEM interface</description>
        ///     </item>
        ///     <item>
        ///       <term>-10020</term>
        ///       <description>Invailed parameter</description>
        ///     </item>
        ///   </list>
        /// </returns>
        public long GetInt2Item(long nObjectID, ref short[] pnValue)
        {
            long result = 0;
            AccessData("XGem.GetInt2Item");
            if (m_pXGemProc == null) { result = (long)_eErrIdx.eNOT_INIT_DRIVER; }
            else if (nObjectID < 0) { result = (long)_eErrIdx.eInvalidParam; }
            else if (pnValue == null) { result = (long)_eErrIdx.eInvalidParam; }
            else
            {
                result = m_pXGemProc.GetInt2Item(nObjectID, ref pnValue);
            }
            ReleaseData("XGem.GetInt2Item");
            return result;
        }

        /// <summary>
        /// Gets the current signed 4 bytes interger of the specified object.
        /// </summary>
        /// <param name="nObjectID">
        /// The object identifier containing the signed 4 bytes inerger.
        /// </param>
        /// <param name="pnValue">
        /// The specified signed 4 bytes inerger.
        /// </param>
        /// <returns>
        ///   <list type="table">
        ///     <listheader>
        ///       <term>Returns</term>
        ///       <description>Description</description>
        ///     </listheader>
        ///     <item>
        ///       <term>0</term>
        ///       <description>Successful completion</description>
        ///     </item>
        ///     <item>
        ///       <term>-10009</term>
        ///       <description>Not initialize GEM interface</description>
        ///     </item>
        ///     <item>
        ///       <term>-10020</term>
        ///       <description>Invailed parameter</description>
        ///     </item>
        ///   </list>
        /// </returns>
        public long GetInt4Item(long nObjectID, ref int[] pnValue)
        {
            long result = 0;
            AccessData("XGem.GetInt4Item");
            if (m_pXGemProc == null) { result = (long)_eErrIdx.eNOT_INIT_DRIVER; }
            else if (nObjectID < 0) { result = (long)_eErrIdx.eInvalidParam; }
            else if (pnValue == null) { result = (long)_eErrIdx.eInvalidParam; }
            else
            {
                result = m_pXGemProc.GetInt4Item(nObjectID, ref pnValue);
            }
            ReleaseData("XGem.GetInt4Item");
            return result;
        }

        /// <summary>
        /// Gets the current signed 8 bytes interger of the specified object.
        /// </summary>
        /// <param name="nObjectID">
        /// The object identifier containing the signed 8 bytes inerger.
        /// </param>
        /// <param name="pnValue">
        /// The specified signed 8 bytes inerger.
        /// </param>
        /// <returns>
        ///   <list type="table">
        ///     <listheader>
        ///       <term>Returns</term>
        ///       <description>Description</description>
        ///     </listheader>
        ///     <item>
        ///       <term>0</term>
        ///       <description>Successful completion</description>
        ///     </item>
        ///     <item>
        ///       <term>-10009</term>
        ///       <description>Not initialize GEM interface</description>
        ///     </item>
        ///     <item>
        ///       <term>-10020</term>
        ///       <description>Invailed parameter</description>
        ///     </item>
        ///   </list>
        /// </returns>
        public long GetInt8Item(long nObjectID, ref long[] pnValue)
        {
            long result = 0;
            AccessData("XGem.GetInt8Item");
            if (m_pXGemProc == null) { result = (long)_eErrIdx.eNOT_INIT_DRIVER; }
            else if (nObjectID < 0) { result = (long)_eErrIdx.eInvalidParam; }
            else if (pnValue == null) { result = (long)_eErrIdx.eInvalidParam; }
            else
            {
                result = m_pXGemProc.GetInt8Item(nObjectID, ref pnValue);
            }
            ReleaseData("XGem.GetInt8Item");
            return result;
        }

        /// <summary>
        /// Gets the current float 4 bytes value of the specified object.
        /// </summary>
        /// <param name="nObjectID">
        /// The object identifier containing the float 4 bytes value.
        /// </param>
        /// <param name="prValue">
        /// The specified float 4 bytes value.
        /// </param>
        /// <returns>
        ///   <list type="table">
        ///     <listheader>
        ///       <term>Returns</term>
        ///       <description>Description</description>
        ///     </listheader>
        ///     <item>
        ///       <term>0</term>
        ///       <description>Successful completion</description>
        ///     </item>
        ///     <item>
        ///       <term>-10009</term>
        ///       <description>Not initialize GEM interface</description>
        ///     </item>
        ///     <item>
        ///       <term>-10020</term>
        ///       <description>Invailed parameter</description>
        ///     </item>
        ///   </list>
        /// </returns>
        public long GetFloat4Item(long nObjectID, ref float[] prValue)
        {
            long result = 0;
            AccessData("XGem.GetFloat4Item");
            if (m_pXGemProc == null) { result = (long)_eErrIdx.eNOT_INIT_DRIVER; }
            else if (nObjectID < 0) { result = (long)_eErrIdx.eInvalidParam; }
            else if (prValue == null) { result = (long)_eErrIdx.eInvalidParam; }
            else
            {
                result = m_pXGemProc.GetFloat4Item(nObjectID, ref prValue);
            }
            ReleaseData("XGem.GetFloat4Item");
            return result;
        }

        /// <summary>
        /// Gets the current float 8 bytes value of the specified object.
        /// </summary>
        /// <param name="nObjectID">
        /// The object identifier containing the float 8 bytes value.
        /// </param>
        /// <param name="prValue">
        /// The specified float 8 bytes value.
        /// </param>
        /// <returns>
        ///   <list type="table">
        ///     <listheader>
        ///       <term>Returns</term>
        ///       <description>Description</description>
        ///     </listheader>
        ///     <item>
        ///       <term>0</term>
        ///       <description>Successful completion</description>
        ///     </item>
        ///     <item>
        ///       <term>-10009</term>
        ///       <description>Not initialize GEM interface</description>
        ///     </item>
        ///     <item>
        ///       <term>-10020</term>
        ///       <description>Invailed parameter</description>
        ///     </item>
        ///   </list>
        /// </returns>
        public long GetFloat8Item(long nObjectID, ref double[] prValue)
        {
            long result = 0;
            AccessData("XGem.GetFloat8Item");
            if (m_pXGemProc == null) { result = (long)_eErrIdx.eNOT_INIT_DRIVER; }
            else if (nObjectID < 0) { result = (long)_eErrIdx.eInvalidParam; }
            else if (prValue == null) { result = (long)_eErrIdx.eInvalidParam; }
            else
            {
                result = m_pXGemProc.GetFloat8Item(nObjectID, ref prValue);
            }
            ReleaseData("XGem.GetFloat8Item");
            return result;
        }

        /// <summary>
        /// Gets the current string type of the specified string object.
        /// </summary>
        /// <param name="nObjectID">
        /// The object identifier containing the string item.
        /// </param>
        /// <param name="psValue">
        /// The specified string item.
        /// </param>
        /// <returns>
        ///   <list type="table">
        ///     <listheader>
        ///       <term>Returns</term>
        ///       <description>Description</description>
        ///     </listheader>
        ///     <item>
        ///       <term>0</term>
        ///       <description>Successful completion</description>
        ///     </item>
        ///     <item>
        ///       <term>-10009</term>
        ///       <description>Not initialize GEM interface</description>
        ///     </item>
        ///     <item>
        ///       <term>-10020</term>
        ///       <description>Invailed parameter</description>
        ///     </item>
        ///   </list>
        /// </returns>
        public long GetStringItem(long nObjectID, ref string psValue)
        {
            long result = 0;
            AccessData("XGem.GetStringItem");
            // Unlike the array getters, this one does not reject a null string. A null psValue
            // goes straight to the driver, which is expected to fill it.
            if (m_pXGemProc == null) { result = (long)_eErrIdx.eNOT_INIT_DRIVER; }
            else if (nObjectID < 0) { result = (long)_eErrIdx.eInvalidParam; }
            else { result = m_pXGemProc.GetStringItem(nObjectID, ref psValue); }
            ReleaseData("XGem.GetStringItem");
            return result;
        }

        #region multi-thread waring

        /// <summary>
        /// Takes the monitor on this instance so typed reads from different threads run one at a
        /// time. The lock is re-entrant for the same thread. Every call must be paired with
        /// ReleaseData on the same thread, or other callers block for good. The log line is written
        /// before the lock is taken, so a thread waiting here has already logged "Lock".
        /// </summary>
        private long AccessData(string sFncName)
        {
            if (m_pXGemProc != null) m_pXGemProc.WriteStateLog("CEXGemCsCtrl", "{0}: Lock : th={1}", sFncName, System.Threading.Thread.CurrentThread.ManagedThreadId);
            // Locks on the public instance itself. Any outside code that locks the same object
            // joins in this serialization.
            System.Threading.Monitor.Enter(this);
            return 0;
        }

        /// <summary>
        /// Releases the monitor taken by AccessData. It must run on the thread that entered. If
        /// that thread does not hold the lock, Monitor.Exit throws SynchronizationLockException.
        /// </summary>
        private long ReleaseData(string sFncName)
        {
            if (m_pXGemProc != null) m_pXGemProc.WriteStateLog("CEXGemCsCtrl", "{0}: Release : th={1}", sFncName, System.Threading.Thread.CurrentThread.ManagedThreadId);
            // The getters have no try/finally, so if the driver call throws, this line never runs.
            // The monitor then stays held by that thread.
            System.Threading.Monitor.Exit(this);
            return 0;
        }

        #endregion

        /// <summary>
        /// Looks up the driver executable name under HKLM\SOFTWARE\Elbelio\&lt;product&gt;\v3.x, in
        /// the value "Execute Process". It returns true, and stores the name in m_szProcessName,
        /// only when that value is a non-empty string. A missing key at any level, or a value that
        /// is not a string, returns false and leaves the stored name as it was.
        /// </summary>
        public bool ReadXGemInfoFromRegistry()
        {
            bool bRet = false;
            string sValue = "";
            // The opened subkeys are never closed or disposed here.
            Microsoft.Win32.RegistryKey myRegistryKey = Microsoft.Win32.Registry.LocalMachine;
            Microsoft.Win32.RegistryKey rootSoftware = myRegistryKey.OpenSubKey("SOFTWARE");
            if (rootSoftware != null)
            {
                Microsoft.Win32.RegistryKey elbelio = rootSoftware.OpenSubKey("Elbelio");
                if (elbelio != null)
                {
                    Microsoft.Win32.RegistryKey root300;
                    // The product key depends on the operating mode: XGemEX mode reads the XGemEX
                    // key, and every other mode reads XGem300Pro. m_pXGemProc is used without a
                    // null check, so it must be set before this method is called.
                    if (m_pXGemProc.m_eOpMode == _eOpMode.XGemEX) { root300 = elbelio.OpenSubKey("XGemEX"); }
                    else { root300 = elbelio.OpenSubKey("XGem300Pro"); }

                    if (root300 != null)
                    {
                        Microsoft.Win32.RegistryKey version = root300.OpenSubKey("v3.x");
                        if (version != null)
                        {
                            // "as string" turns a non-string value, such as a DWORD, into null.
                            // The IsNullOrEmpty check below then treats it the same as a missing
                            // value.
                            sValue = version.GetValue("Execute Process") as string;
                            if (!string.IsNullOrEmpty(sValue))
                            {
                                bRet = true;
                                m_pXGemProc.m_szProcessName = sValue;
                                m_pXGemProc.WriteStateLog("LXGemProc", "Execute Process({0}) reading sucessed from registry.", sValue);
                            }
                        }
                    }
                }
            }

            return bRet;
        }

        /// <summary>
        /// Starts the driver executable found at sCfgPath\sName. The config path is passed as the
        /// argument, with ",&lt;password&gt;" appended only when a password is given. For example,
        /// sCfgPath "C:\Cfg" with password "p" gives the arguments "C:\Cfg,p". Without a password
        /// the arguments are just "C:\Cfg". Returns 0 once the process is started, or -1 when the
        /// file does not exist. The method does not wait for the process and does not check that it
        /// kept running.
        /// </summary>
        public int RunProcess(string sName, string sCfgPath, string sPassword)
        {
            int iRet = 0;
            string sParam = null;
            string sPath = null;
            if (String.IsNullOrEmpty(sPassword))
                sParam = sCfgPath;
            else
                sParam = String.Format("{0},{1}", sCfgPath, sPassword);
            // Path.Combine throws on a null argument or on illegal path characters. Those cases
            // surface as exceptions, not as -1.
            sPath = System.IO.Path.Combine(sCfgPath, sName);

            if (!String.IsNullOrEmpty(sPath) && System.IO.File.Exists(sPath))
            {
                System.Diagnostics.Process ps = new System.Diagnostics.Process();
                ps.StartInfo.FileName = sPath;
                ps.StartInfo.Arguments = sParam;
                // No window is created, and because UseShellExecute is false, FileName must be the
                // full executable path and not a document or a file association.
                ps.StartInfo.CreateNoWindow = true;
                ps.StartInfo.UseShellExecute = false;
                // Standard output is redirected but never read. The child's output goes into a
                // pipe that nobody drains.
                ps.StartInfo.RedirectStandardOutput = true;
                ps.StartInfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Normal;
                ps.Start();
                // Close only frees this Process handle. The started driver keeps running.
                ps.Close();
            }
            else
            {
                XLogLib.WriteProcLog("can't running process because the specified file was not found.");
                iRet = -1;
            }
            return iRet;
        }

        /// <summary>
        /// Asks every running driver instance to shut down. It collects the top-level windows whose
        /// title starts with the executable name (no extension), then sends each one a WM_COPYDATA
        /// message carrying the config path. The method returns without waiting for any of those
        /// processes to exit.
        /// </summary>
        internal void QuitProcess(string sName, string sCfgPath)
        {
            int iWnd = 0;
            string sAppName = null;
            string str = null;
            System.Collections.Generic.List<int> wndList = new System.Collections.Generic.List<int>();

            // For a null sName the result is null and the method returns at once. For an empty
            // sName the prefix is "" and every titled window matches.
            sAppName = System.IO.Path.GetFileNameWithoutExtension(sName);            
            if (sAppName == null)
            {
                return;
            }
            // FindWindow with two null arguments gives the first top-level window. GetWindow with
            // 2 (GW_HWNDNEXT) then walks the sibling list until it returns 0. Window handles are
            // handled as int here.
            iWnd = Win32.FindWindow(null, null);
            while (iWnd > 0)
            {
                StringBuilder stringBuilder = new StringBuilder(2048);
                Win32.GetWindowText(iWnd, stringBuilder, 2048);
                str = stringBuilder.ToString();
                // The title match is by prefix and is case-sensitive. For example, an app name of
                // "XGem" matches the titles "XGem" and "XGem300Pro v3", but not "xgem". The length
                // check keeps Substring from throwing on shorter titles.
                if ( !String.IsNullOrEmpty(str) && str.Length >= sAppName.Length && str.Substring(0, sAppName.Length) == sAppName)
                {
                    wndList.Add(iWnd);
                }
                iWnd = Win32.GetWindow(iWnd, 2);
            }

            // The config path is sent as bytes in the system's default ANSI code page, not UTF-16.
            // The receiver has to decode it the same way.
            byte[] bStr = System.Text.Encoding.Default.GetBytes(sCfgPath);
            int len = bStr.Length;

            for (int i = 0; i < wndList.Count; i++)
            {
                Win32.CopyDataStruct cds = new Win32.CopyDataStruct();
                try
                {
                    // One byte is added for a terminator. LocalAlloc flag 0x40 (LMEM_ZEROINIT)
                    // zeroes the block, so the byte after the copied path is already 0. For
                    // example, a 10-byte path gives cbData = 11, and the last byte is NUL.
                    cds.cbData = len + 1;
                    cds.lpData = Win32.LocalAlloc(0x40, cds.cbData);
                    Marshal.Copy(bStr, 0, cds.lpData, len);
                    // dwData = 1 is the command code the receiving window checks, to tell this
                    // request apart from other WM_COPYDATA traffic.
                    cds.dwData = (IntPtr)1;
                    // SendMessage blocks until the target window has handled the message. That is
                    // why the buffer can be freed right after it, in the finally block.
                    Win32.SendMessage((IntPtr)wndList[i], WM_COPYDATA, IntPtr.Zero, ref cds);
                }
                finally
                {
                     // Dispose runs even if the copy or the send throws, so the buffer is released
                     // on every path.
                     cds.Dispose();
                }
            }
        }

        //Receive event. (driver => application)
        #region

        internal void FireeSECSMessageReceived(long nObjectID, long nStream, long nFunction, long nSysbyte)
        {
            // Every Fire method below follows the same rule. If an event handler object is
            // registered, only that handler gets the event, and the event's own delegate is
            // skipped. The delegate is called only when no handler object is set. With neither
            // set, the event is dropped without any notice. The handler runs on the calling
            // thread, and the lock from AccessData is not taken here.
            if (null != m_eventHandler) m_eventHandler.OnSECSMessageReceived(nObjectID, nStream, nFunction, nSysbyte);
            else if (null != m_onSECSMessageReceived) m_onSECSMessageReceived.Invoke(nObjectID, nStream, nFunction, nSysbyte);
        }

        internal void FireeGEMCommStateChanged(long nState)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMCommStateChanged(nState);
            else if (null != m_onGEMCommStateChanged) m_onGEMCommStateChanged.Invoke(nState);
        }

        internal void FireeGEMControlStateChanged(long nState)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMControlStateChanged(nState);
            else if (null != m_onGEMControlStateChanged) m_onGEMControlStateChanged.Invoke(nState);
        }

        /// <summary>
        /// nCount is passed through as received. It is expected to match the length of pnEcids and
        /// psValues, but nothing here checks that.
        /// </summary>
        internal void FireeGEMReqChangeECV(long nMsgId, long nCount, long[] pnEcids, string[] psValues)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMReqChangeECV(nMsgId, nCount, pnEcids, psValues);
            else if (null != m_onGEMReqChangeECV) m_onGEMReqChangeECV.Invoke(nMsgId, nCount, pnEcids, psValues);
        }

        internal void FireeGEMECVChanged(long nCount, long[] pnEcids, string[] psValues)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMECVChanged(nCount, pnEcids, psValues);
            else if (null != m_onGEMECVChanged) m_onGEMECVChanged.Invoke(nCount, pnEcids, psValues);
        }

        internal void FireeGEMReqGetDateTime(long nMsgId)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMReqGetDateTime(nMsgId);
            else if (null != m_onGEMReqGetDateTime) m_onGEMReqGetDateTime.Invoke(nMsgId);
        }

        internal void FireeGEMRspGetDateTime(string sSystemTime)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMRspGetDateTime(sSystemTime);
            else if (null != m_onGEMRspGetDateTime) m_onGEMRspGetDateTime.Invoke(sSystemTime);
        }

        internal void FireeGEMReqDateTime(long nMsgId, string sSystemTime)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMReqDateTime(nMsgId, sSystemTime);
            else if (null != m_onGEMReqDateTime) m_onGEMReqDateTime.Invoke(nMsgId, sSystemTime);
        }

        internal void FireeGEMErrorEvent(string sErrorName, long nErrorCode)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMErrorEvent(sErrorName, nErrorCode);
            else if (null != m_onGEMErrorEvent) m_onGEMErrorEvent.Invoke(sErrorName, nErrorCode);
        }

        internal void FireeGEMReqRemoteCommand(long nMsgId, string sRcmd, long nCount, string[] psNames, string[] psValues)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMReqRemoteCommand(nMsgId, sRcmd, nCount, psNames, psValues);
            else if (null != m_onGEMReqRemoteCommand) m_onGEMReqRemoteCommand.Invoke(nMsgId, sRcmd, nCount, psNames, psValues);
        }

        internal void FireeGEMReqPPLoadInquire(long nMsgId, string sPPID, long nLength)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMReqPPLoadInquire(nMsgId, sPPID, nLength);
            else if (null != m_onGEMReqPPLoadInquire) m_onGEMReqPPLoadInquire.Invoke(nMsgId, sPPID, nLength);
        }

        internal void FireeGEMRspPPLoadInquire(string sPPID, long nResult)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMRspPPLoadInquire(sPPID, nResult);
            else if (null != m_onGEMRspPPLoadInquire) m_onGEMRspPPLoadInquire.Invoke(sPPID, nResult);
        }

        internal void FireeGEMReqPPSend(long nMsgId, string sPPID, byte[] baBody)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMReqPPSend(nMsgId, sPPID, baBody);
            else if (null != m_onGEMReqPPSend) m_onGEMReqPPSend.Invoke(nMsgId, sPPID, baBody);
        }

        internal void FireeGEMRspPPSend(string sPPID, long nResult)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMRspPPSend(sPPID, nResult);
            else if (null != m_onGEMRspPPSend) m_onGEMRspPPSend.Invoke(sPPID, nResult);
        }

        internal void FireeGEMReqPP(long nMsgId, string sPPID)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMReqPP(nMsgId, sPPID);
            else if (null != m_onGEMReqPP) m_onGEMReqPP.Invoke(nMsgId, sPPID);
        }

        internal void FireeGEMRspPP(string sPPID, byte[] baBody)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMRspPP(sPPID, baBody);
            else if (null != m_onGEMRspPP) m_onGEMRspPP.Invoke(sPPID, baBody);
        }

        internal void FireeGEMReqPPDelete(long nMsgId, long nCount, string[] psPPID)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMReqPPDelete(nMsgId, nCount, psPPID);
            else if (null != m_onGEMReqPPDelete) m_onGEMReqPPDelete.Invoke(nMsgId, nCount, psPPID);
        }

        internal void FireeGEMReqPPList(long nMsgId)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMReqPPList(nMsgId);
            else if (null != m_onGEMReqPPList) m_onGEMReqPPList.Invoke(nMsgId);
        }

        /// <summary>
        /// The arrays and counts go to the application unchanged. nCCount gives the number of codes
        /// in psCCode, and pnParamCount gives how many parameters of psParam belong to each code.
        /// This method does not check that the lengths agree.
        /// </summary>
        internal void FireeGEMReqPPFmtSend(long nMsgId, string sPPID, string sMdln, string sSoftRev, long nCCount, string[] psCCode, long[] pnParamCount, string[] psParam)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMReqPPFmtSend(nMsgId, sPPID, sMdln, sSoftRev, nCCount, psCCode, pnParamCount, psParam);
            else if (null != m_onGEMReqPPFmtSend) m_onGEMReqPPFmtSend.Invoke(nMsgId, sPPID, sMdln, sSoftRev, nCCount, psCCode, pnParamCount, psParam);
        }

        internal void FireeGEMRspPPFmtSend(string sPPID, long nResult)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMRspPPFmtSend(sPPID, nResult);
            else if (null != m_onGEMRspPPFmtSend) m_onGEMRspPPFmtSend.Invoke(sPPID, nResult);
        }

        internal void FireeGEMReqPPFmt(long nMsgId, string sPPID)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMReqPPFmt(nMsgId, sPPID);
            else if (null != m_onGEMReqPPFmt) m_onGEMReqPPFmt.Invoke(nMsgId, sPPID);
        }

        internal void FireeGEMRspPPFmt(string sPPID, string sMdln, string sSoftRev, long nCCount, string[] psCCode, long[] pnParamCount, string[] psParam)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMRspPPFmt(sPPID, sMdln, sSoftRev, nCCount, psCCode, pnParamCount, psParam);
            else if (null != m_onGEMRspPPFmt) m_onGEMRspPPFmt.Invoke(sPPID, sMdln, sSoftRev, nCCount, psCCode, pnParamCount, psParam);
        }

        internal void FireeGEMRspPPFmtVerification(string sPpid, long nResult)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMRspPPFmtVerification(sPpid, nResult);
            else if (null != m_onGEMRspPPFmtVerification) m_onGEMRspPPFmtVerification.Invoke(sPpid, nResult);
        }

        internal void FireeGEMTerminalMessage(long nTid, string sMsg)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMTerminalMessage(nTid, sMsg);
            else if (null != m_onGEMTerminalMessage) m_onGEMTerminalMessage.Invoke(nTid, sMsg);
        }

        internal void FireeGEMTerminalMultiMessage(long nTid, long nCount, string[] psMsg)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMTerminalMultiMessage(nTid, nCount, psMsg);
            else if (null != m_onGEMTerminalMultiMessage) m_onGEMTerminalMultiMessage.Invoke(nTid, nCount, psMsg);
        }

        /// <summary>
        /// The spool state, counters and full time are forwarded exactly as the driver reported
        /// them. No conversion or range check is done here.
        /// </summary>
        internal void FireeGEMSpoolStateChanged(long nState, long nLoadState, long nUnloadState, string sFullTime,
                                                     long nMaxTransmit, long nMsgNum, long nTotalNum, long nTransmitFail)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMSpoolStateChanged(nState, nLoadState, nUnloadState, sFullTime, nMaxTransmit, nMsgNum, nTotalNum, nTransmitFail);
            else if (null != m_onGEMSpoolStateChanged) m_onGEMSpoolStateChanged.Invoke(nState, nLoadState, nUnloadState, sFullTime, nMaxTransmit, nMsgNum, nTotalNum, nTransmitFail);
        }

        internal void FireeXGEMStateEvent(long nState)
        {
            if (null != m_eventHandler) m_eventHandler.OnXGEMStateEvent(nState);
            else if (null != m_onXGEMStateEvent) m_onXGEMStateEvent.Invoke(nState);
        }

        internal void FireeGEMRspAllECInfo(long lCount, long[] plVid, string[] psName, string[] psValue, string[] psDefault, string[] psMin, string[] psMax, string[] psUnit)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMRspAllECInfo(lCount, plVid, psName, psValue, psDefault, psMin, psMax, psUnit);
            else if (null != m_onGEMRspAllECInfo) m_onGEMRspAllECInfo.Invoke(lCount, plVid, psName, psValue, psDefault, psMin, psMax, psUnit);
        }

        internal void FireeGEMReqPPSendEx(long nMsgId, string sPpid, string sRecipePath)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMReqPPSendEx(nMsgId, sPpid, sRecipePath);
            else if (null != m_onGEMReqPPSendEx) m_onGEMReqPPSendEx.Invoke(nMsgId, sPpid, sRecipePath);
        }

        internal void FireeGEMRspPPEx(string sPpid, string sRecipePath)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMRspPPEx(sPpid, sRecipePath);
            else if (null != m_onGEMRspPPEx) m_onGEMRspPPEx.Invoke(sPpid, sRecipePath);
        }

        internal void FireeGEMReqPPEx(long nMsgId, string sPpid, string sRecipePath)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMReqPPEx(nMsgId, sPpid, sRecipePath);
            else if (null != m_onGEMReqPPEx) m_onGEMReqPPEx.Invoke(nMsgId, sPpid, sRecipePath);
        }

        internal void FireeGEMRspPPSendEx(string sPpid, string sRecipePath, long nResult)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMRspPPSendEx(sPpid, sRecipePath, nResult);
            else if (null != m_onGEMRspPPSendEx) m_onGEMRspPPSendEx.Invoke(sPpid, sRecipePath, nResult);
        }

        internal void FireeGEMReportedEvent(long nEventID)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMReportedEvent(nEventID);
            else if (null != m_onGEMReportedEvent) m_onGEMReportedEvent.Invoke(nEventID);
        }

        internal void FireeGEMReportedEvent2(long nEventID, long nSysbyte)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMReportedEvent2(nEventID, nSysbyte);
            else if (null != m_onGEMReportedEvent2) m_onGEMReportedEvent2.Invoke(nEventID, nSysbyte);
        }

        internal void FireeGEMRspLoopback(long nCount, long[] pnAbs)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMRspLoopback(nCount, pnAbs);
            else if (null != m_onGEMRspLoopback) m_onGEMRspLoopback.Invoke(nCount, pnAbs);
        }

        internal void FireeGEMNotifyPerformanceWarning(long nLevel)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMNotifyPerformanceWarning(nLevel);
            else if (null != m_onGEMNotifyPerformanceWarning) m_onGEMNotifyPerformanceWarning.Invoke(nLevel);
        }

        internal void FireeGEMSecondaryMsgReceived(long nS, long nF, long nSysbyte, string sParam1, string sParam2, string sParam3)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMSecondaryMsgReceived(nS, nF, nSysbyte, sParam1, sParam2, sParam3);
            else if (null != m_onGEMSecondaryMsgReceived) m_onGEMSecondaryMsgReceived.Invoke(nS, nF, nSysbyte, sParam1, sParam2, sParam3);
        }

        /// <summary>
        /// This is the one place where the Fire name and the handler name differ:
        /// FireeRecvUserMessage calls the handler's OnGEMRecvUserMessage or the OnGEMRecvUserMessage event.
        /// </summary>
        internal void FireeRecvUserMessage(long nObjectID, string sCommand, long nTransId)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMRecvUserMessage(nObjectID, sCommand, nTransId);
            else if (null != m_onGEMRecvUserMessage) m_onGEMRecvUserMessage.Invoke(nObjectID, sCommand, nTransId);
        }

        /// <summary>
        /// The same as FireeGEMReqPPFmtSend, with one extra psValue array that lines up with
        /// psParam.
        /// </summary>
        internal void FireeGEMReqPPFmtSend2(long nMsgId, string sPPID, string sMdln, string sSoftRev, long nCCount, string[] psCCode, long[] pnParamCount, string[] psParam, string[] psValue)
        {
            if (null != m_eventHandler) m_eventHandler.OnGEMReqPPFmtSend2(nMsgId, sPPID, sMdln, sSoftRev, nCCount, psCCode, pnParamCount, psParam, psValue);
            else if (null != m_onGEMReqPPFmtSend2) m_onGEMReqPPFmtSend2.Invoke(nMsgId, sPPID, sMdln, sSoftRev, nCCount, psCCode, pnParamCount, psParam, psValue);
        }

        internal void FireeGEMRspPPFmt2(string sPpid, string sMdln, string sSoftRev, long nCCount, string[] psCCode, long[] pnPCount, string[] psParam, string[] psValue)
        {
            if (null !=m_eventHandler) m_eventHandler.OnGEMRspPPFmt2(sPpid, sMdln, sSoftRev, nCCount, psCCode, pnPCount, psParam, psValue);
            else if (null !=m_onGEMRspPPFmt2) m_onGEMRspPPFmt2.Invoke(sPpid, sMdln, sSoftRev, nCCount, psCCode, pnPCount, psParam, psValue);
        }

        internal void FireeGEMReqEnhancedPPSend(long nMsgId, string sPpPath, string sPpid, long nLength, string sVersion)
        {
            if(null != m_eventHandler) m_eventHandler.OnGEMReqEnhancedPPSend(nMsgId, sPpPath, sPpid, nLength, sVersion);
            else if(null != m_onGEMReqEnhancedPPSend) m_onGEMReqEnhancedPPSend.Invoke(nMsgId, sPpPath, sPpid, nLength, sVersion);
        }

        internal void FireeGEMRspEnhancedPPSend(string sPpid, long nResult)
        {
            if(null != m_eventHandler) m_eventHandler.OnGEMRspEnhancedPPSend(sPpid, nResult);
            else if(null != m_onGEMRspEnhancedPPSend) m_onGEMRspEnhancedPPSend.Invoke(sPpid, nResult);
        }

        internal void FireeGEMReqEnhancedPP(long nMsgId, string sPpid)
        {
            if(null != m_eventHandler) m_eventHandler.OnGEMReqEnhancedPP(nMsgId, sPpid);
            else if(null != m_onGEMReqEnhancedPP) m_onGEMReqEnhancedPP.Invoke(nMsgId, sPpid);
        }

        internal void FireeGEMRspEnhancedPP(long nResult, string sPpPath, string sPpid, long nLength, string sVersion)
        {
            if(null != m_eventHandler) m_eventHandler.OnGEMRspEnhancedPP(nResult, sPpPath, sPpid, nLength, sVersion);
            else if(null != m_onGEMRspEnhancedPP) m_onGEMRspEnhancedPP.Invoke(nResult, sPpPath, sPpid, nLength, sVersion);
        }

        internal void FireeGEMReqEnhancedPPList(long nMsgId)
        {
            if(null != m_eventHandler) m_eventHandler.OnGEMReqEnhancedPPList(nMsgId);
            else if(null != m_onGEMReqEnhancedPPList) m_onGEMReqEnhancedPPList.Invoke(nMsgId);
        }

        internal void FireeGEMReqEnhancedPPDelete(long nMsgId, long nCount, string[] psPpIDs)
        {
            if(null != m_eventHandler) m_eventHandler.OnGEMReqEnhancedPPDelete(nMsgId, nCount, psPpIDs);
            else if(null != m_onGEMReqEnhancedPPDelete) m_onGEMReqEnhancedPPDelete.Invoke(nMsgId, nCount, psPpIDs);
        }

        internal void FireeCMSTransferStateChanged(string sLocID, long nState)
        {
            if (null != m_eventHandler) m_eventHandler.OnCMSTransferStateChanged(sLocID, nState);
            else if (null != m_onCMSTransferStateChanged) m_onCMSTransferStateChanged.Invoke(sLocID, nState);
        }

        internal void FireeCMSCarrierDeleted(string sCarrierID)
        {
            if (null != m_eventHandler) m_eventHandler.OnCMSCarrierDeleted(sCarrierID);
            else if (null != m_onCMSCarrierDeleted) m_onCMSCarrierDeleted.Invoke(sCarrierID);
        }

        internal void FireeCMSCarrierInStart(string sLocID, string sCarrierID)
        {
            if (null != m_eventHandler) m_eventHandler.OnCMSCarrierInStart(sLocID, sCarrierID);
            else if (null != m_onCMSCarrierInStart) m_onCMSCarrierInStart.Invoke(sLocID, sCarrierID);
        }

        internal void FireeCMSReservationStateChanged(string sLocID, long nState)
        {
            if (null != m_eventHandler) m_eventHandler.OnCMSReservationStateChanged(sLocID, nState);
            else if (null != m_onCMSReservationStateChanged) m_onCMSReservationStateChanged.Invoke(sLocID, nState);
        }

        internal void FireeCMSAssociationStateChanged(string sLocID, long nState)
        {
            if (null != m_eventHandler) m_eventHandler.OnCMSAssociationStateChanged(sLocID, nState);
            else if (null != m_onCMSAssociationStateChanged) m_onCMSAssociationStateChanged.Invoke(sLocID, nState);
        }

        internal void FireeCMSCarrierIDStatusChanged(string sLocID, long nState, string sCarrierID)
        {
            if (null != m_eventHandler) m_eventHandler.OnCMSCarrierIDStatusChanged(sLocID, nState, sCarrierID);
            else if (null != m_onCMSCarrierIDStatusChanged) m_onCMSCarrierIDStatusChanged.Invoke(sLocID, nState, sCarrierID);
        }

        internal void FireeCMSSlotMapStatusChanged(string sLocID, long nState, string sCarrierID)
        {
            if (null != m_eventHandler) m_eventHandler.OnCMSSlotMapStatusChanged(sLocID, nState, sCarrierID);
            else if (null != m_onCMSSlotMapStatusChanged) m_onCMSSlotMapStatusChanged.Invoke(sLocID, nState, sCarrierID);
        }

        internal void FireeCMSCarrierAccessStatusChanged(string sLocID, long nState, string sCarrierID)
        {
            if (null != m_eventHandler) m_eventHandler.OnCMSCarrierAccessStatusChanged(sLocID, nState, sCarrierID);
            else if (null != m_onCMSCarrierAccessStatusChanged) m_onCMSCarrierAccessStatusChanged.Invoke(sLocID, nState, sCarrierID);
        }

        internal void FireeCMSSlotMapVerifyDisplay(string sLocID, string sCarrierID, long nType, string sSlotMap, string sRealMap, long nResult)
        {
            if (null != m_eventHandler) m_eventHandler.OnCMSSlotMapVerifyDisplay(sLocID, sCarrierID, nType, sSlotMap, sRealMap, nResult);
            else if (null != m_onCMSSlotMapVerifyDisplay) m_onCMSSlotMapVerifyDisplay.Invoke(sLocID, sCarrierID, nType, sSlotMap, sRealMap, nResult);
        }

        internal void FireeCMSRspBind(string sLocID, string sCarrierID, long nResult)
        {
            if (null != m_eventHandler) m_eventHandler.OnCMSRspBind(sLocID, sCarrierID, nResult);
            else if (null != m_onCMSRspBind) m_onCMSRspBind.Invoke(sLocID, sCarrierID, nResult);
        }

        internal void FireeCMSRspCancelBind(string sLocID, string sCarrierID, long nResult)
        {
            if (null != m_eventHandler) m_eventHandler.OnCMSRspCancelBind(sLocID, sCarrierID, nResult);
            else if (null != m_onCMSRspCancelBind) m_onCMSRspCancelBind.Invoke(sLocID, sCarrierID, nResult);
        }

        internal void FireeCMSReqCancelCarrier(long nMsgId, string sLocID, string sCarrierID)
        {
            if (null != m_eventHandler) m_eventHandler.OnCMSReqCancelCarrier(nMsgId, sLocID, sCarrierID);
            else if (null != m_onCMSReqCancelCarrier) m_onCMSReqCancelCarrier.Invoke(nMsgId, sLocID, sCarrierID);
        }

        internal void FireeCMSRspCancelCarrier(string sLocID, string sCarrierID, long nResult)
        {
            if (null != m_eventHandler) m_eventHandler.OnCMSRspCancelCarrier(sLocID, sCarrierID, nResult);
            else if (null != m_onCMSRspCancelCarrier) m_onCMSRspCancelCarrier.Invoke(sLocID, sCarrierID, nResult);
        }

        internal void FireeCMSReqCancelCarrierAtPort(long nMsgId, string sLocID)
        {
            if (null != m_eventHandler) m_eventHandler.OnCMSReqCancelCarrierAtPort(nMsgId, sLocID);
            else if (null != m_onCMSReqCancelCarrierAtPort) m_onCMSReqCancelCarrierAtPort.Invoke(nMsgId, sLocID);
        }
#endregion
    }//end of class XGem300ProNet
}// end of namespace GEM_XGem300Pro
