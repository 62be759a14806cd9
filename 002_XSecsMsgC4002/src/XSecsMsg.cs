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
        /// Native message handle from XSM_CreateObject; every member passes it straight to a
        /// Module1 call, so it must stay valid until disposal.
        /// </summary>
        private unsafe void* m_pXsm;

        public unsafe XSecsMsg()
        {
            this.m_pXsm = XSecsMsg_C40_02.Module1.XSM_CreateObject();
        }

        private unsafe void ReleaseObject()
        {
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

        public unsafe string GetMsgName4Header()
        {
            sbyte* pMsgName4Header = XSecsMsg_C40_02.Module1.XSM_getMsgName4Header(this.m_pXsm);
            // Copies bytes up to the first null and decodes them with the system default code
            // page.
            return new string(pMsgName4Header);
        }

        public unsafe XSecsMsg_C40_02.XSecsMsgType GetMsgType4Header()
        {
            // The native value is cast unchecked, so an undefined code gives an unnamed
            // XSecsMsgType value.
            return (XSecsMsg_C40_02.XSecsMsgType)XSecsMsg_C40_02.Module1.XSM_getMsgType4Header(this.m_pXsm);
        }

        public unsafe void SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType eMsgType)
        {
            // XSecsMsgType and _eMessageType must share numeric values, because the cast maps by
            // number only.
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
            // Copy into a managed string first, because pSecsLog must not be read after
            // XsmFreeBSTR.
            string value = new string(pSecsLog);
            XSecsMsg_C40_02.Module1.XsmFreeBSTR((void*)pSecsLog);
            return value;
        }

        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected virtual unsafe void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
        {
            // Both branches call XSM_DeleteObject on the same handle; disposing only chooses the
            // path.
            if (disposing)
            {
                XSecsMsg_C40_02.Module1.XSM_DeleteObject(this.m_pXsm);
            }
            else
            {
                this.FinalizeObject();
            }
        }

        public void Dispose()
        {
            this.Dispose(true);
            // Tells the GC not to finalize this object after explicit disposal.
            GC.SuppressFinalize(this);
        }
    }

}
