/*
 * Reassembles length-prefixed frames from bytes that arrive in arbitrary chunks, using a
 * fixed-size circular byte buffer. SetAllocBufferSize sizes and resets the buffer, and Add appends
 * each received chunk. ChkReceivedMsg checks whether a complete frame sits at the read position
 * and reports its payload length; GetReceivedMsg then copies that payload out and moves past the
 * frame. The check must come before each get, because the get uses the length it is given and
 * doesn't validate the header.
 */
using System;

namespace XGemPro_XSock
{
    #region <XstreamBuffer class>
    class XStreamBuffer
    {
        #region <private variables>

        /// <summary>
        /// Circular storage. The start position marks the first byte of the next unread frame and
        /// the current position marks the next write; when the two are equal there is no unread
        /// data.
        /// </summary>
        private byte[] m_pData;

        private int m_nStartPos;
        private int m_nCurrPos;			                //receive buffer index
        private int m_nAllocSize;			            //buffer size

        #endregion

        #region <Constructer & Destructor>

        public XStreamBuffer()
        {
        }

        ~XStreamBuffer()
        {
        }

        #endregion

        #region <Public Methods>

        #region <SetAllocBufferSize method>

        /// <summary>
        /// Discards any buffered data and resets both positions to 0. It must run before Add, and a
        /// size of zero or less is ignored, which keeps the old buffer.
        /// </summary>
        public void SetAllocBufferSize(Int32 nSize)
        {
            if (nSize <= 0)
            {
                return;
            }
            if (m_pData != null)
            {
                m_pData = null;
            }

            m_nStartPos	= 0;
            m_nCurrPos	= 0;
            m_nAllocSize = nSize;
            m_pData	= new byte[nSize];
        }

        #endregion

        #region <Add(new received string data) method>

        /// <summary>
        /// Appends nSize bytes at the write position and wraps past the end to index 0. For a
        /// 100-byte buffer with the write position at 90, adding 20 bytes puts 10 at 90..99 and 10
        /// at 0..9 and moves the write position to 10.
        /// </summary>
        public void Add(byte[] pBuff, Int32 nSize)
        {
            Int32 nGap = 0;

            if (m_nCurrPos + nSize <= m_nAllocSize)
            {
                Buffer.BlockCopy(pBuff, 0, m_pData, m_nCurrPos, nSize);
                
                m_nCurrPos += nSize;
            }
            else
            {
                nGap = m_nAllocSize - m_nCurrPos;
                Buffer.BlockCopy(pBuff, 0, m_pData, m_nCurrPos, nGap);
                Buffer.BlockCopy(pBuff, nGap, m_pData, 0, (nSize - nGap));

                m_nCurrPos = nSize - nGap;
            }
        }

        #endregion

        #region <ChkReceivedMsg check received string data

        /// <summary>
        /// A frame starts with a 4-byte length that covers the whole frame, followed by a marker
        /// byte that must be 0xFF, then the payload. Returns true with pnLen set to the payload
        /// length (length minus 5) when a whole frame is buffered, and false when more data is
        /// needed. On a bad length or marker it also drops all buffered data by moving the start to
        /// the write position.
        /// </summary>
        public bool ChkReceivedMsg(ref int pnLen)
        {
            byte[] szMsg = new byte[256];

            int nStrLen		= 0;
            int nGap		= 0;
            bool bRet		= false;

            if (m_nStartPos == m_nCurrPos)
            {
                bRet = false;
                return bRet;
            }
            // The length field lies contiguously before the write position, with no wrap.
            if (m_nStartPos + 4 <= m_nCurrPos)
            {
                nStrLen = GetDWORDValue(m_pData, m_nStartPos);
            }
            else if (m_nAllocSize - m_nStartPos >= 4)
            {
                if (m_nCurrPos < m_nStartPos || m_nCurrPos >= (m_nStartPos + 4))
                {
                    nStrLen  = GetDWORDValue(m_pData, m_nStartPos);
                }
                else
                {
                    bRet = false;
                    return bRet;
                }
            }
            else if (m_nCurrPos < m_nStartPos && ((m_nStartPos + 4) - m_nAllocSize) <= m_nCurrPos)
            {
                nGap = m_nAllocSize - m_nStartPos;
                if (nGap > 0)
                {
                    Buffer.BlockCopy(m_pData, m_nStartPos, szMsg, 0, nGap);
                }
                if (nGap < 4)
                {
                    Buffer.BlockCopy(m_pData, 0, szMsg, nGap, (4 - nGap));
                }
                nStrLen = GetDWORDValue(szMsg, 0);
            }
            else
            {
                bRet = false;
                return bRet;
            }

            // A length under 5 can't hold the header and a length over the buffer size can't fit,
            // so the stream is treated as corrupt.
            if (nStrLen < 5 || nStrLen > m_nAllocSize)
            {
                m_nStartPos = m_nCurrPos;
                bRet = false;
                return bRet;
            }

            // The frame ends at or before the buffer end, so it doesn't wrap.
            if (m_nStartPos + nStrLen <= m_nAllocSize)
            {
                if (m_nStartPos + nStrLen <= m_nCurrPos)
                { 	
                    Buffer.BlockCopy(m_pData, m_nStartPos, szMsg, 0, 5);

                    if (szMsg[4] == 0xff)
                    {
                        pnLen = nStrLen - 5;
                        bRet = true;
                    }
                    else
                    {
                        m_nStartPos = m_nCurrPos;
                        bRet = false;
                    }
                    
                    return bRet;
                }
                // Unwrapped data that stops short of the frame end means waiting for more bytes.
                // The fall-through case has wrapped data, so the whole frame lies before the end
                // and is complete.
                if (m_nStartPos <= m_nCurrPos && m_nStartPos + nStrLen > m_nCurrPos)
                { 
                    bRet = false;
                    return bRet;
                }

                Buffer.BlockCopy(m_pData, m_nStartPos, szMsg, 0, 5);

                if (szMsg[4] == 0xff)
                {
                    pnLen = nStrLen - 5;
                    bRet = true;
                }
                else
                {
                    m_nStartPos = m_nCurrPos;
                    bRet = false;
                }
                
                return bRet;
            }
            else
            {
                // A wrapped frame is complete once the write position has wrapped to at least the
                // tail end. With a 100-byte buffer, start 90 and length 20, the tail ends at 10,
                // so the write position must be between 10 and 89.
                if (m_nCurrPos >= m_nStartPos + nStrLen - m_nAllocSize && m_nCurrPos < m_nStartPos)
                {
                    nGap = m_nAllocSize - m_nStartPos;
                    byte bEndCheck;
                    
                    // Finds the marker, the fifth header byte, which may itself have wrapped. With
                    // 2 bytes before the end, the header is bytes 98, 99, 0, 1, 2, so the marker
                    // is at 4 minus 2 = 2.
                    if (nGap >= 5)
                    {
                        bEndCheck = m_pData[m_nStartPos + 4];
                    }
                    else if (nGap == 4)
                    {
                        bEndCheck = m_pData[0];
                    }
                    else
                    {
                        bEndCheck = m_pData[4 - nGap];
                    }

                    if (bEndCheck == 0xff)
                    {
                        pnLen = nStrLen - 5;
                        bRet = true;
                    }
                    else
                    {
                        m_nStartPos = m_nCurrPos;
                        bRet = false;
                    }

                    return bRet;
                }
            }
            
            bRet = false;
            return bRet;
        }

        #endregion

        #region <GetReceivedMsg method>

        /// <summary>
        /// Copies nSize payload bytes into pszMsg, skipping the 5-byte header, and advances the
        /// start past the frame. nSize should be the pnLen from a ChkReceivedMsg that returned
        /// true, and pszMsg must be at least that long.
        /// </summary>
        public void GetReceivedMsg(ref byte[] pszMsg, Int32 nSize)
        {
            Int32 nGap = 0;

            if (m_nStartPos + nSize + 5 <= m_nAllocSize)
            {
                Buffer.BlockCopy(m_pData, m_nStartPos+5, pszMsg, 0, nSize);
                m_nStartPos += (nSize + 5);
            }
            else
            {
                // The frame wraps. With at least 5 bytes before the end, the payload starts there
                // and continues at 0: start 90 and nSize 15 copy 95..99 then 0..9 and leave the
                // start at 10. Otherwise the header itself wraps and the payload begins at 5 minus
                // the gap.
                nGap = m_nAllocSize - m_nStartPos;
                if (nGap >= 5)
                {
                    Buffer.BlockCopy(m_pData, m_nStartPos+5, pszMsg, 0, nGap-5);
                    Buffer.BlockCopy(m_pData, 0, pszMsg, nGap-5, nSize + 5 - nGap);
                    m_nStartPos = nSize + 5 - nGap;
                }
                else
                {
                    Buffer.BlockCopy(m_pData, 5 - nGap, pszMsg, 0, nSize);
                    m_nStartPos = 5 - nGap + nSize;
                }
            }
        }

        #endregion
        #endregion

        #region <Using for socket (private methods)>

        #region <GetDWORDValue method>

        /// <summary>
        /// Reads 4 bytes from nStartIndex and converts them with BitConverter, so the host's byte
        /// order applies; on a little-endian host the bytes 0A 00 00 00 give 10.
        /// </summary>
        private Int32 GetDWORDValue(byte[] pVal, Int32 nStartIndex)
        {
            Int32 nStrLen   = 0;
            Int32 i         = 0;

            byte[] reverse1 = new byte[4];
            reverse1[i++] = pVal[nStartIndex++];
            reverse1[i++] = pVal[nStartIndex++];
            reverse1[i++] = pVal[nStartIndex++];
            reverse1[i++] = pVal[nStartIndex++];

            nStrLen = BitConverter.ToInt32(reverse1, 0);
            return nStrLen;
        }
        #endregion

        #endregion
    }
    #endregion
}
