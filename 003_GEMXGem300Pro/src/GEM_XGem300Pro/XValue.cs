using System;
using System.Collections.Generic;
using System.Text;

namespace GEM_XGem300Pro
{
    /// <summary>
    /// One SECS-II item: a list of child values, or an array of one format. It is written out in
    /// SEMI E5 encoding: a format byte that also holds the count of length bytes, the big-endian
    /// data length, then the data with every element big-endian. A new value holds no item
    /// (XITEM_NONE) and writes no bytes.
    /// </summary>
    internal class XValue
    {
        private XItemType m_eItemType = XItemType.XITEM_NONE;
        private List<XValue> m_lstChild = new List<XValue>();
        private byte[] m_pData = new byte[0];

        public XItemType GetItemType()
        {
            return m_eItemType;
        }

        /// <summary>
        /// Makes this value a list; its items are added with AddChild in order.
        /// </summary>
        public void SetList()
        {
            m_eItemType = XItemType.XITEM_LIST;
            m_lstChild.Clear();
            m_pData = new byte[0];
        }

        public void AddChild(XValue pChild)
        {
            m_lstChild.Add(pChild);
        }

        /// <summary>
        /// Sets an item of eType from the elements of pValues (bool[] or byte[] for BOOL, string
        /// for ASCII, or the numeric array of the type).
        /// </summary>
        public void SetValue(XItemType eType, object pValues)
        {
            m_eItemType = eType;
            m_lstChild.Clear();
            if (eType == XItemType.XITEM_ASCII)
            {
                m_pData = Encoding.Default.GetBytes((string)pValues ?? "");
                return;
            }
            if (pValues is bool[])
            {
                bool[] pBool = (bool[])pValues;
                m_pData = new byte[pBool.Length];
                for (int i = 0; i < pBool.Length; i++) m_pData[i] = (byte)(pBool[i] ? 1 : 0);
                return;
            }

            Array pArray = (Array)pValues ?? new byte[0];
            int nSize = pArray.Length == 0 ? 1 : Buffer.ByteLength(pArray) / pArray.Length;
            m_pData = new byte[Buffer.ByteLength(pArray)];
            Buffer.BlockCopy(pArray, 0, m_pData, 0, m_pData.Length);
            // The arrays hold their elements in machine order; the wire wants them big-endian.
            if (BitConverter.IsLittleEndian && nSize > 1)
            {
                for (int i = 0; i < m_pData.Length; i += nSize) Array.Reverse(m_pData, i, nSize);
            }
        }

        /// <summary>
        /// Bytes that MakeSECS2Stream writes: the item header and data, with all children of a
        /// list.
        /// </summary>
        public int GetByteLength()
        {
            int nBodyLength = 0;
            return GetBodyLength(ref nBodyLength);
        }

        /// <summary>
        /// Returns the whole encoded length, like GetByteLength; nBodyLength receives the length of
        /// the data after this item's own header.
        /// </summary>
        public int GetBodyLength(ref int nBodyLength)
        {
            if (m_eItemType == XItemType.XITEM_NONE)
            {
                nBodyLength = 0;
                return 0;
            }
            nBodyLength = m_pData.Length;
            foreach (XValue pChild in m_lstChild)
            {
                nBodyLength += pChild.GetByteLength();
            }
            return 1 + GetLengthBytes(GetHeaderLength()) + nBodyLength;
        }

        /// <summary>
        /// Writes the item at pBuffer[nOffset]; returns the bytes written, or -1 when nSize bytes
        /// are not enough.
        /// </summary>
        public int MakeSECS2Stream(ref byte[] pBuffer, int nOffset, int nSize)
        {
            int nLength = GetByteLength();
            if (nLength == 0)
            {
                return 0;
            }
            if (pBuffer == null || nLength > nSize || nOffset + nLength > pBuffer.Length)
            {
                return -1;
            }

            int nHeader = GetHeaderLength();
            int nLengthBytes = GetLengthBytes(nHeader);
            int nPos = nOffset;
            pBuffer[nPos++] = (byte)((GetFormatCode() << 2) | nLengthBytes);
            for (int i = nLengthBytes - 1; i >= 0; i--)
            {
                pBuffer[nPos++] = (byte)(nHeader >> (8 * i));
            }
            Array.Copy(m_pData, 0, pBuffer, nPos, m_pData.Length);
            nPos += m_pData.Length;
            foreach (XValue pChild in m_lstChild)
            {
                nPos += pChild.MakeSECS2Stream(ref pBuffer, nPos, nOffset + nSize - nPos);
            }
            return nPos - nOffset;
        }

        /// <summary>
        /// The number in the item header: the item count of a list, the data length otherwise.
        /// </summary>
        private int GetHeaderLength()
        {
            return m_eItemType == XItemType.XITEM_LIST ? m_lstChild.Count : m_pData.Length;
        }

        private static int GetLengthBytes(int nLength)
        {
            return nLength > 0xFFFF ? 3 : (nLength > 0xFF ? 2 : 1);
        }

        private int GetFormatCode()
        {
            switch (m_eItemType)
            {
                case XItemType.XITEM_LIST: return Global.DATA_FORMAT_LIST;
                case XItemType.XITEM_ASCII: return Global.DATA_FORMAT_ASCII;
                case XItemType.XITEM_BINARY: return Global.DATA_FORMAT_BIN;
                case XItemType.XITEM_BOOL: return Global.DATA_FORMAT_BOOL;
                case XItemType.XITEM_I1: return Global.DATA_FORMAT_I1;
                case XItemType.XITEM_I2: return Global.DATA_FORMAT_I2;
                case XItemType.XITEM_I4: return Global.DATA_FORMAT_I4;
                case XItemType.XITEM_I8: return Global.DATA_FORMAT_I8;
                case XItemType.XITEM_F4: return Global.DATA_FORMAT_F4;
                case XItemType.XITEM_F8: return Global.DATA_FORMAT_F8;
                case XItemType.XITEM_U1: return Global.DATA_FORMAT_U1;
                case XItemType.XITEM_U2: return Global.DATA_FORMAT_U2;
                case XItemType.XITEM_U4: return Global.DATA_FORMAT_U4;
                default: return Global.DATA_FORMAT_U8;
            }
        }
    }
}
