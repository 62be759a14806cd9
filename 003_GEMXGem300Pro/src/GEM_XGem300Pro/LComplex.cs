/*
 * Holds one typed data item: an object ID, a method type, a list count, a single string, and a
 * separate array for each of bool, binary, signed and unsigned 1-, 2-, 4- and 8-byte integers, 4-
 * and 8-byte floats, and strings. Array setters copy the caller's data into a fresh array and
 * record its length in one shared element count. Single-value setters go through the array setters
 * with one-element arrays, and scalar getters read element 0 back. Setting one type never clears
 * another, so several arrays can be filled at once. SetData and SetComplex overwrite this item
 * with another item's fields.
 */
namespace GEM_XGem300Pro
{
    class LComplex
    {
        // constructor, destructor.
        public LComplex()
        {
            m_pBool = null;
            m_pBinary = null;
            m_pI1 = null;
            m_pI2 = null;
            m_pI4 = null;
            m_pI8 = null;
            m_pU1 = null;
            m_pU2 = null;
            m_pU4 = null;
            m_pU8 = null;
            m_pF4 = null;
            m_pF8 = null;
            m_pString = null;
        }
        ~LComplex()
        {
        }

        private long m_nObjectId = 0;
        /// <summary>
        /// Kept separately from the stored arrays: no value setter changes it, and within this
        /// class only ClearComplex reads it, to pick which array to drop.
        /// </summary>
        private _MethodType m_eMethodType = _MethodType.UNKNOWN;
        private int m_nListCnt = 0;
        /// <summary>
        /// Single string value, kept apart from the string array; SetStringValue writes it and
        /// GetStringValue returns it.
        /// </summary>
        private string m_String = "";
        /// <summary>
        /// Element count shared by all typed arrays, and each array setter overwrites it with its
        /// input's length. For example, setting I4 with 3 values and then F8 with 1 leaves it at 1,
        /// although the I4 array still holds 3.
        /// </summary>
        private int m_nArrayCount = 0;
        private byte[] m_pBool = null;
        private byte[] m_pBinary = null;
        private sbyte[] m_pI1 = null;
        private short[] m_pI2 = null;
        private int[] m_pI4 = null;
        private long[] m_pI8 = null;
        private byte[] m_pU1 = null;
        private ushort[] m_pU2 = null;
        private uint[] m_pU4 = null;
        private ulong[] m_pU8 = null;
        private float[] m_pF4 = null;
        private double[] m_pF8 = null;
        private string[] m_pString = null;

        /// <summary>
        /// Copies every field from o, which must be non-null. The bool and numeric arrays are
        /// cloned, so later element writes made through either object's array getters don't reach
        /// the other.
        /// </summary>
        public void SetData(LComplex o)
        {
            m_nObjectId = o.m_nObjectId;
            m_eMethodType = o.m_eMethodType;
            m_nListCnt = o.m_nListCnt;
            m_String = o.m_String;
            m_nArrayCount = o.m_nArrayCount;
            m_pBool=    o.m_pBool   == null ? null : (byte[])o.m_pBool.Clone();
            m_pBinary=  o.m_pBinary == null ? null : (byte[])o.m_pBinary.Clone();
            m_pI1=      o.m_pI1     == null ? null : (sbyte[])o.m_pI1.Clone();
            m_pI2=      o.m_pI2     == null ? null : (short[])o.m_pI2.Clone();
            m_pI4=      o.m_pI4     == null ? null : (int[])o.m_pI4.Clone();
            m_pI8=      o.m_pI8     == null ? null : (long[])o.m_pI8.Clone();
            m_pU1=      o.m_pU1     == null ? null : (byte[])o.m_pU1.Clone();
            m_pU2=      o.m_pU2     == null ? null : (ushort[])o.m_pU2.Clone();
            m_pU4=      o.m_pU4     == null ? null : (uint[])o.m_pU4.Clone();
            m_pU8=      o.m_pU8     == null ? null : (ulong[])o.m_pU8.Clone();
            m_pF4=      o.m_pF4     == null ? null : (float[])o.m_pF4.Clone();
            m_pF8=      o.m_pF8     == null ? null : (double[])o.m_pF8.Clone();
            m_pString=  o.m_pString;
        }

        // private method.
        private void ClearComplex()
        {
            if (m_eMethodType == _MethodType.BOOL && m_pBool != null)
            {
                m_pBool = null;
            }
            if (m_eMethodType == _MethodType.BINARY && m_pBinary != null)
            {
                m_pBinary = null;
            }
            if (m_eMethodType == _MethodType.I1 && m_pI1 != null)
            {
                m_pI1 = null;
            }
            if (m_eMethodType == _MethodType.I2 && m_pI2 != null)
            {
                m_pI2 = null;
            }
            if (m_eMethodType == _MethodType.I4 && m_pI4 != null)
            {
                m_pI4 = null;
            }
            if (m_eMethodType == _MethodType.I8 && m_pI8 != null)
            {
                m_pI8 = null;
            }
            if (m_eMethodType == _MethodType.U1 && m_pU1 != null)
            {
                m_pU1 = null;
            }
            if (m_eMethodType == _MethodType.U2 && m_pU2 != null)
            {
                m_pU2 = null;
            }
            if (m_eMethodType == _MethodType.U4 && m_pU4 != null)
            {
                m_pU4 = null;
            }
            if (m_eMethodType == _MethodType.U8 && m_pU8 != null)
            {
                m_pU8 = null;
            }
            if (m_eMethodType == _MethodType.F4 && m_pF4 != null)
            {
                m_pF4 = null;
            }
            if (m_eMethodType == _MethodType.F8 && m_pF8 != null)
            {
                m_pF8 = null;
            }
        }

        // set function.
        public void SetArrayCount(int nCount)
        {
            m_nArrayCount = nCount;
        }
        /// <summary>
        /// Stores true as 1 and false as 0 in a new byte array, so {true, false, true} becomes {1,
        /// 0, 1} with count 3. A null or empty input changes nothing and leaves the previous array
        /// and count in place, and the same holds for every array setter below.
        /// </summary>
        public void SetBoolArrayValue(bool[] pValue)
        {
            if (pValue != null && pValue.Length > 0)
            {
                int nLen = pValue.Length;
                m_nArrayCount = nLen;
                m_pBool = new byte[nLen];
                for (int ii = 0; ii < nLen; ii++)
                {
                    m_pBool[ii] = pValue[ii] ? (byte)1 : (byte)0;
                }
            }
        }
        /// <summary>
        /// Copies the bytes as given, so values other than 0 and 1 are kept; GetBoolValue treats
        /// any nonzero byte as true.
        /// </summary>
        public void SetBoolArrayValue(byte[] pValue)
        {
            if (pValue != null && pValue.Length > 0)
            {
                int nLen = pValue.Length;
                m_nArrayCount = nLen;
                m_pBool = new byte[nLen];
                for (int ii = 0; ii < nLen; ii++)
                {
                    m_pBool[ii] = pValue[ii];
                }
            }
        }
        /// <summary>
        /// Each array setter allocates a fresh array and copies element by element, so the caller
        /// can reuse or change its own array afterwards without affecting this object.
        /// </summary>
        public void SetBinaryArrayValue(byte[] pValue)
        {
            if (pValue != null && pValue.Length > 0)
            {
                int nLen = pValue.Length;
                m_nArrayCount = nLen;
                m_pBinary = new byte[nLen];
                for (int ii = 0; ii < nLen; ii++)
                {
                    m_pBinary[ii] = pValue[ii];
                }
            }
        }
        public void SetI1ArrayValue(sbyte[] pValue)
        {
            if (pValue != null && pValue.Length > 0)
            {
                int nLen = pValue.Length;
                m_nArrayCount = nLen;
                m_pI1 = new sbyte[nLen];
                for (int ii = 0; ii < nLen; ii++)
                {
                    m_pI1[ii] = pValue[ii];
                }
            }
        }
        public void SetI2ArrayValue(short[] pValue)
        {
            if (pValue != null && pValue.Length > 0)
            {
                int nLen = pValue.Length;
                m_nArrayCount = nLen;
                m_pI2 = new short[nLen];
                for (int ii = 0; ii < nLen; ii++)
                {
                    m_pI2[ii] = pValue[ii];
                }
            }
        }
        public void SetI4ArrayValue(int[] pValue)
        {
            if (pValue != null && pValue.Length > 0)
            {
                int nLen = pValue.Length;
                m_nArrayCount = nLen;
                m_pI4 = new int[nLen];
                for (int ii = 0; ii < nLen; ii++)
                {
                    m_pI4[ii] = pValue[ii];
                }
            }
        }
        public void SetI8ArrayValue(long[] pValue)
        {
            if (pValue != null && pValue.Length > 0)
            {
                int nLen = pValue.Length;
                m_nArrayCount = nLen;
                m_pI8 = new long[nLen];
                for (int ii = 0; ii < nLen; ii++)
                {
                    m_pI8[ii] = pValue[ii];
                }
            }
        }
        /// <summary>
        /// Fills the U1 array, which is separate from the binary and bool arrays even though all
        /// three hold bytes.
        /// </summary>
        public void SetU1ArrayValue(byte[] pValue)
        {
            if (pValue != null && pValue.Length > 0)
            {
                int nLen = pValue.Length;
                m_nArrayCount = nLen;
                m_pU1 = new byte[nLen];
                for (int ii = 0; ii < nLen; ii++)
                {
                    m_pU1[ii] = pValue[ii];
                }
            }
        }
        public void SetU2ArrayValue(ushort[] pValue)
        {
            if (pValue != null && pValue.Length > 0)
            {
                int nLen = pValue.Length;
                m_nArrayCount = nLen;
                m_pU2 = new ushort[nLen];
                for (int ii = 0; ii < nLen; ii++)
                {
                    m_pU2[ii] = pValue[ii];
                }
            }
        }
        public void SetU4ArrayValue(uint[] pValue)
        {
            if (pValue != null && pValue.Length > 0)
            {
                int nLen = pValue.Length;
                m_nArrayCount = nLen;
                m_pU4 = new uint[nLen];
                for (int ii = 0; ii < nLen; ii++)
                {
                    m_pU4[ii] = pValue[ii];
                }
            }
        }
        public void SetU8ArrayValue(ulong[] pValue)
        {
            if (pValue != null && pValue.Length > 0)
            {
                int nLen = pValue.Length;
                m_nArrayCount = nLen;
                m_pU8 = new ulong[nLen];
                for (int ii = 0; ii < nLen; ii++)
                {
                    m_pU8[ii] = pValue[ii];
                }
            }
        }
        public void SetF4ArrayValue(float[] pValue)
        {
            if (pValue != null && pValue.Length > 0)
            {
                int nLen = pValue.Length;
                m_nArrayCount = nLen;
                m_pF4 = new float[nLen];
                for (int ii = 0; ii < nLen; ii++)
                {
                    m_pF4[ii] = pValue[ii];
                }
            }
        }
        public void SetF8ArrayValue(double[] pValue)
        {
            if (pValue != null && pValue.Length > 0)
            {
                int nLen = pValue.Length;
                m_nArrayCount = nLen;
                m_pF8 = new double[nLen];
                for (int ii = 0; ii < nLen; ii++)
                {
                    m_pF8[ii] = pValue[ii];
                }
            }
        }
        /// <summary>
        /// Copies the strings into the string array; this is separate from the single string that
        /// GetStringValue returns.
        /// </summary>
        public void SetStringArrayValue(string[] pValue)
        {
            if (pValue != null && pValue.Length > 0)
            {
                int nLen = pValue.Length;
                m_nArrayCount = nLen;
                m_pString = new string[nLen];
                for (int ii = 0; ii < nLen; ii++)
                {
                    m_pString[ii] = pValue[ii];
                }
            }
        }

        /// <summary>
        /// Each single-value setter wraps its value in a one-element array and calls the matching
        /// array setter. That replaces the array for that type and sets the shared element count to
        /// 1.
        /// </summary>
        public void SetBoolValue(bool bValue)
        {
            bool[] pValue = { bValue };
            SetBoolArrayValue(pValue);
        }
        public void SetBinaryValue(byte nValue)
        {
            byte[] pValue = { nValue };
            SetBinaryArrayValue(pValue);
        }
        public void SetI1Value(sbyte nValue)
        {
            sbyte[] pValue = { nValue };
            SetI1ArrayValue(pValue);
        }
        public void SetI2Value(short nValue)
        {
            short[] pValue = { nValue };
            SetI2ArrayValue(pValue);
        }
        public void SetI4Value(int nValue)
        {
            int[] pValue = { nValue };
            SetI4ArrayValue(pValue);
        }
        public void SetI8Value(long nValue)
        {
            long[] pValue = { nValue };
            SetI8ArrayValue(pValue);
        }
        public void SetU1Value(byte nValue)
        {
            byte[] pValue = { nValue };
            SetU1ArrayValue(pValue);
        }
        public void SetU2Value(ushort nValue)
        {
            ushort[] pValue = { nValue };
            SetU2ArrayValue(pValue);
        }
        public void SetU4Value(uint nValue)
        {
            uint[] pValue = { nValue };
            SetU4ArrayValue(pValue);
        }
        public void SetU8Value(ulong nValue)
        {
            ulong[] pValue = { nValue };
            SetU8ArrayValue(pValue);
        }
        public void SetF4Value(float nValue)
        {
            float[] pValue = { nValue };
            SetF4ArrayValue(pValue);
        }
        public void SetF8Value(double nValue)
        {
            double[] pValue = { nValue };
            SetF8ArrayValue(pValue);
        }
        /// <summary>
        /// Only replaces the single string. Unlike the other value setters, it leaves the element
        /// count and every array untouched.
        /// </summary>
        public void SetStringValue(string sValue)
        {
            m_String = sValue;
        }
        public void SetObjectId(long nObjectId)
        {
            m_nObjectId = nObjectId;
        }
        public void SetMethodType(_MethodType eMethodType)
        {
            m_eMethodType = eMethodType;
        }
        public void SetListCount(int nListCount)
        {
            m_nListCnt = nListCount;
        }
        /// <summary>
        /// Behaves like SetData: pComplex must be non-null, and its fields overwrite all of this
        /// object's fields.
        /// </summary>
        public void SetComplex(LComplex pComplex)
        {
            SetData(pComplex);
        }
        
        // get function.
        public int GetArrayCount()
        {
            return m_nArrayCount;
        }
        /// <summary>
        /// The array getters return the stored arrays themselves, not copies, so writing into a
        /// returned array changes this object. They return null for any type that was never set.
        /// </summary>
        public byte[] GetBoolArrayValue()
        {
            return m_pBool;
        }
        public byte[] GetBinaryArrayValue()
        {
            return m_pBinary;
        }
        public sbyte[] GetI1ArrayValue()
        {
            return m_pI1;
        }
        public short[] GetI2ArrayValue()
        {
            return m_pI2;
        }
        public int[] GetI4ArrayValue()
        {
            return m_pI4;
        }
        public long[] GetI8ArrayValue()
        {
            return m_pI8;
        }
        public byte[] GetU1ArrayValue()
        {
            return m_pU1;
        }
        public ushort[] GetU2ArrayValue()
        {
            return m_pU2;
        }
        public uint[] GetU4ArrayValue()
        {
            return m_pU4;
        }
        public ulong[] GetU8ArrayValue()
        {
            return m_pU8;
        }
        public float[] GetF4ArrayValue()
        {
            return m_pF4;
        }
        public double[] GetF8ArrayValue()
        {
            return m_pF8;
        }

        /// <summary>
        /// Reads element 0 of the bool array, so a bool value must have been set first; with no
        /// array set it throws NullReferenceException. Any nonzero byte reads as true. The scalar
        /// getters below follow the same element-0 rule.
        /// </summary>
        public bool GetBoolValue()
        {
            if (m_pBool[0] != 0)
            {
                return true;
            }

            return false;
        }
        public byte GetBinaryValue()
        {
            return m_pBinary[0];
        }
        /// <summary>
        /// Widens the stored signed byte to short, so a stored -5 comes back as -5.
        /// </summary>
        public short GetI1Value()
        {
            return m_pI1[0];
        }
        public short GetI2Value()
        {
            return m_pI2[0];
        }
        public int GetI4Value()
        {
            return m_pI4[0];
        }
        public long GetI8Value()
        {
            return m_pI8[0];
        }
        public byte GetU1Value()
        {
            return m_pU1[0];
        }
        public ushort GetU2Value()
        {
            return m_pU2[0];
        }
        public uint GetU4Value()
        {
            return m_pU4[0];
        }
        public ulong GetU8Value()
        {
            return m_pU8[0];
        }
        public float GetF4Value()
        {
            return m_pF4[0];
        }
        public double GetF8Value()
        {
            return m_pF8[0];
        }
        /// <summary>
        /// Returns the value from SetStringValue, or an empty string if that was never called; the
        /// string array is not read here.
        /// </summary>
        public string GetStringValue()
        {
            return m_String;
        }
        public int GetListCount()
        {
            return m_nListCnt;
        }
        public _MethodType GetMethodType()
        {
            return m_eMethodType;
        }
        public long GetObjectId()
        {
            return m_nObjectId;
        }
    }
}
