/*
 * Describes one registered variable (its ID, name, class, memory and value types, size and
 * offset), laid out sequentially with 1-byte packing and ANSI strings so it can be marshaled to or
 * from native memory. Clone returns a field-by-field copy.
 */
using System.Runtime.InteropServices;

namespace GEM_XGem300Pro
{
    [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Ansi, Pack = 1)]
    struct _tV
    {
        public _tV Clone()
        {
            return new _tV()
            {
                m_nVid = m_nVid, 
                m_nClassType = m_nClassType, 
                m_nMemoryType = m_nMemoryType, 
                m_nType = m_nType, 
                m_nSize = m_nSize, 
                m_nOffset = m_nOffset, 
                m_szName = m_szName,
            };
        }

        [MarshalAs(UnmanagedType.I8)]
        public long m_nVid;
        /// <summary>
        /// Marshaled as an inline buffer of 128 characters; longer names are truncated.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 128)]
        public string m_szName;
        [MarshalAs(UnmanagedType.I2)]
        public short m_nClassType;
        [MarshalAs(UnmanagedType.I2)]
        public short m_nMemoryType;
        [MarshalAs(UnmanagedType.I2)]
        public short m_nType;
        [MarshalAs(UnmanagedType.I8)]
        public long m_nSize;
        [MarshalAs(UnmanagedType.I8)]
        public long m_nOffset; 
    }
}
