/*
 * Wraps one native SECS message object in a managed class. The constructor creates the object, and
 * each method forwards to a Module1 function, passing the stored pointer first. Set methods hand
 * items and header fields to the native object, and get methods read items and header values back.
 * LoadStream and GetStream move whole encoded messages through caller buffers at a given offset.
 * Managed arrays and strings stay pinned with fixed only for the length of each native call.
 * Dispose or the finalizer deletes the native object and nulls the pointer, and the null check
 * stops a second pass from deleting it again.
 */
using System;

namespace XSecsMsg_C40_02
{
    /// <summary>
    /// 対象: XSecsMassageを動的生成してアクセスを容易にした。
    /// 検索: XSM 
    /// </summary>
    public class XSecsMsg :System.IDisposable
    {
        /// <summary>
        /// Native object handle: it is set by the constructor and cleared by Dispose, and every
        /// call passes it as its first argument.
        /// </summary>
        private unsafe void* m_pXsm;

        public unsafe XSecsMsg()
        {
            this.m_pXsm = XSecsMsg_C40_02.Module1.XSM_CreateObject();
        }

        ~XSecsMsg()
        {
            // Finalizer path: this runs only if Dispose() was never called, because Dispose()
            // suppresses finalization after deleting the object.
            this.Dispose(false);
        }

        private unsafe void ReleaseObject()
        {
            // Deletes the native object but leaves m_pXsm set; only Dispose nulls the field, and
            // that null is what its guard checks.
            XSecsMsg_C40_02.Module1.XSM_DeleteObject(this.m_pXsm);
        }

        private unsafe void FinalizeObject()
        {
            XSecsMsg_C40_02.Module1.XSM_DeleteObject(this.m_pXsm);
        }

        public unsafe int GetCurrItemType()
        {
            return XSecsMsg_C40_02.Module1.XSM_getCurrItemType(this.m_pXsm);
        }

        public unsafe int GetCurrItemCount()
        {
            return XSecsMsg_C40_02.Module1.XSM_getCurrItemCount(this.m_pXsm);
        }

        public unsafe int GetCurrUnknownItemSize()
        {
            return XSecsMsg_C40_02.Module1.XSM_getCurrUnknownItemSize(this.m_pXsm);
        }

        public unsafe int SetListItem(int nItems)
        {
            return XSecsMsg_C40_02.Module1.XSM_setListItem(this.m_pXsm, nItems);
        }

        public unsafe void SetMsgName4Header(string sMsgName)
        {
            // A null name becomes an empty array. Fixed on an empty array yields a null pointer,
            // so the native side gets (null, 0).
            byte[] name = System.Text.Encoding.Default.GetBytes(sMsgName ?? "");
            fixed (byte* pName = name)
            {
                XSecsMsg_C40_02.Module1.XSM_setMsgName4Header(this.m_pXsm, pName, name.Length);
            }
        }

        public unsafe int SetAsciiItem(string sValue)
        {
            // Encoding.Default is the system ANSI code page on .NET Framework and UTF-8 on .NET
            // Core, so the byte count can differ from the character count.
            byte[] value = System.Text.Encoding.Default.GetBytes(sValue ?? "");
            fixed (byte* pValue = value)
            {
                return XSecsMsg_C40_02.Module1.XSM_setAsciiItem(this.m_pXsm, pValue, value.Length);
            }
        }

        public unsafe int SetBinaryItem(byte[] values)
        {
            fixed (byte* pValue = values)
            {
                // A null or empty array is pinned as a null pointer and sent with length 0.
                return XSecsMsg_C40_02.Module1.XSM_setBinaryItem(this.m_pXsm, pValue, values == null ? 0 : values.Length);
            }
        }

        public unsafe int SetU1Item(byte[] values)
        {
            fixed (byte* pValue = values)
            {
                return XSecsMsg_C40_02.Module1.XSM_setU1Item(this.m_pXsm, pValue, values == null ? 0 : values.Length);
            }
        }

        public unsafe int SetU2Item(ushort[] values)
        {
            fixed (ushort* pValue = values)
            {
                // The length passed is the element count, not the byte count: a ushort[3] passes 3
                // while covering 6 bytes.
                return XSecsMsg_C40_02.Module1.XSM_setU2Item(this.m_pXsm, pValue, values == null ? 0 : values.Length);
            }
        }

        public unsafe int SetU4Item(uint[] values)
        {
            fixed (uint* pValue = values)
            {
                return XSecsMsg_C40_02.Module1.XSM_setU4Item(this.m_pXsm, pValue, values == null ? 0 : values.Length);
            }
        }

        public unsafe int SetI4Item(int[] values)
        {
            fixed (int* pValue = values)
            {
                return XSecsMsg_C40_02.Module1.XSM_setI4Item(this.m_pXsm, pValue, values == null ? 0 : values.Length);
            }
        }

        /// <summary>
        /// Appends bytes that already hold whole SECS-II items, as XValue.MakeSECS2Stream gives them.
        /// </summary>
        public unsafe int SetUnknownItem(byte[] items)
        {
            fixed (byte* pValue = items)
            {
                return XSecsMsg_C40_02.Module1.XSM_setUnknownItem(this.m_pXsm, pValue, items == null ? 0 : items.Length);
            }
        }

        /// <summary>
        /// Reads the next item as a list; nItems gets its item count. The readers keep their own
        /// position and give a negative value at the end of the body or for an item of another type.
        /// </summary>
        public unsafe int GetListItem(ref int nItems)
        {
            // Pins the caller's variable, so the native call writes the list's item count straight
            // into nItems.
            fixed (int* pCount = &nItems)
            {
                return XSecsMsg_C40_02.Module1.XSM_getListItem(this.m_pXsm, pCount);
            }
        }

        public unsafe int GetAsciiItem(ref string sValue, ref int nLength)
        {
            // The buffer is sized from the current item count, with a negative count clamped to 0.
            // If the count is 5, a 5-byte buffer is passed and only the first nCount bytes are
            // decoded.
            byte[] value = new byte[System.Math.Max(0, XSecsMsg_C40_02.Module1.XSM_getCurrItemCount(this.m_pXsm))];
            int nCount = 0;
            int rc;
            fixed (byte* pValue = value)
            {
                rc = XSecsMsg_C40_02.Module1.XSM_getAsciiItem(this.m_pXsm, pValue, value.Length, &nCount);
            }
            // sValue and nLength change only on a return code of 0; on any other code they keep
            // the caller's values.
            if (rc == 0)
            {
                sValue = System.Text.Encoding.Default.GetString(value, 0, nCount);
                nLength = nCount;
            }
            return rc;
        }

        /// <summary>
        /// Fills values with up to its length of U1 values; nCount gets the item's own count.
        /// </summary>
        public unsafe int GetU1Item(byte[] values, ref int nCount)
        {
            fixed (byte* pValue = values)
            fixed (int* pCount = &nCount)
            {
                return XSecsMsg_C40_02.Module1.XSM_getU1Item(this.m_pXsm, pValue, values == null ? 0 : values.Length, pCount);
            }
        }

        public unsafe int GetI4Item(int[] values, ref int nCount)
        {
            fixed (int* pValue = values)
            fixed (int* pCount = &nCount)
            {
                return XSecsMsg_C40_02.Module1.XSM_getI4Item(this.m_pXsm, pValue, values == null ? 0 : values.Length, pCount);
            }
        }

        public unsafe int GetHeaderBytes(byte[] buffer, int nOffset, int nLength)
        {
            fixed (byte* pBuffer = buffer)
            {
                // No bounds check is made on the managed side, so nOffset plus nLength must fit in
                // buffer. With a 100-byte buffer and offset 10, nLength can be at most 90.
                return XSecsMsg_C40_02.Module1.XSM_getHeaderBytes(this.m_pXsm, pBuffer + nOffset, nLength);
            }
        }

        public unsafe int SetHeaderBytes(byte[] buffer, int nOffset, int nLength)
        {
            fixed (byte* pBuffer = buffer)
            {
                return XSecsMsg_C40_02.Module1.XSM_setHeaderBytes(this.m_pXsm, pBuffer + nOffset, nLength);
            }
        }

        public unsafe int GetStream(byte[] buffer, int nOffset, int nLength)
        {
            fixed (byte* pBuffer = buffer)
            {
                return XSecsMsg_C40_02.Module1.XSM_getStream(this.m_pXsm, pBuffer + nOffset, nLength);
            }
        }

        public unsafe int LoadStream(byte[] buffer, int nOffset, int nLength)
        {
            fixed (byte* pBuffer = buffer)
            {
                // The same offset arithmetic applies here: the native side reads nLength bytes
                // starting at buffer[nOffset].
                return XSecsMsg_C40_02.Module1.XSM_loadStream(this.m_pXsm, pBuffer + nOffset, nLength);
            }
        }

        public unsafe string GetMsgName4Header()
        {
            sbyte* pMsgName4Header = XSecsMsg_C40_02.Module1.XSM_getMsgName4Header(this.m_pXsm);
            // Reads bytes up to the first zero byte into a new managed string. This pointer is not
            // passed to XsmFreeBSTR, unlike in GetSecsLog.
            return new string(pMsgName4Header);
        }

        public unsafe XSecsMsg_C40_02.XSecsMsgType GetMsgType4Header()
        {
            // The cast maps by number, so XSecsMsgType and _eMessageType must keep the same values
            // for each message type.
            return (XSecsMsg_C40_02.XSecsMsgType)XSecsMsg_C40_02.Module1.XSM_getMsgType4Header(this.m_pXsm);
        }

        public unsafe void SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType eMsgType)
        {
            XSecsMsg_C40_02.Module1.XSM_setMsgType4Header(this.m_pXsm, (XSecsMsg_C40_02._eMessageType)eMsgType);
        }

        public unsafe int GetMsgId4Header()
        {
            return XSecsMsg_C40_02.Module1.XSM_getMsgId4Header(this.m_pXsm);
        }

        public unsafe void SetMsgId4Header(int nMsgId)
        {
            XSecsMsg_C40_02.Module1.XSM_setMsgId4Header(this.m_pXsm, nMsgId);
        }

        public unsafe int GetValue4Header()
        {
            return XSecsMsg_C40_02.Module1.XSM_getValue4Header(this.m_pXsm);
        }

        public unsafe void SetValue4Header(int nValue)
        {
            XSecsMsg_C40_02.Module1.XSM_setValue4Header(this.m_pXsm, nValue);
        }

        public unsafe int GetHeadLength()
        {
            return XSecsMsg_C40_02.Module1.XSM_getHeadLength(this.m_pXsm);
        }

        public unsafe int GetMsgLength()
        {
            return XSecsMsg_C40_02.Module1.XSM_getMsgLength(this.m_pXsm);
        }

        public unsafe int MakeStream()
        {
            return XSecsMsg_C40_02.Module1.XSM_makeStream(this.m_pXsm);
        }

        public unsafe string GetSecsLog()
        {
            sbyte* pSecsLog = XSecsMsg_C40_02.Module1.XSM_getSecsLog(this.m_pXsm);
            // The text is copied into a managed string before the free. After XsmFreeBSTR the
            // pointer may no longer be read.
            string value = new string(pSecsLog);
            XSecsMsg_C40_02.Module1.XsmFreeBSTR((void*)pSecsLog);
            return value;
        }

        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected virtual unsafe void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
        {
            // This guard makes repeated Dispose calls harmless: after the first one the pointer is
            // null and nothing more is deleted.
            if (this.m_pXsm == null)
            {
                return;
            }
            // Both branches delete the native object; disposing only chooses between the direct
            // call and FinalizeObject.
            if (disposing)
            {
                XSecsMsg_C40_02.Module1.XSM_DeleteObject(this.m_pXsm);
            }
            else
            {
                this.FinalizeObject();
            }
            // Cleared so that a later Dispose, or the finalizer, skips the delete.
            this.m_pXsm = null;
        }

        public void Dispose()
        {
            this.Dispose(true);
            // Suppressing finalization after the delete keeps the finalizer from running
            // Dispose(false) later.
            GC.SuppressFinalize(this);
        }
    }

}
