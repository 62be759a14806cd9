/*
 * Holds shared constants for the GEM layer and static helpers that convert and check values. The
 * constants are negative error codes in two bands (-10000s general, -11000s S2), item format
 * codes, license names, log levels and type codes. The conversion helpers return a fallback
 * instead of throwing: string parsers fall back to a default, and long/int narrowing through
 * Convert returns 0 on overflow. The comma-split variants fill caller-owned arrays in place. The
 * Is* checks return 0 or EHI_INVALID_PARAMETER, and turn any exception inside them into that code.
 */
using System;

namespace GEM_XGem300Pro
{
    class Global
    {
        public const int RV_SUCCESS = 0;

        /// <summary>
        /// Interface error codes are negative and count down from the EHI_ base of -10000. Success
        /// is 0, the same value as RV_SUCCESS.
        /// </summary>
        public const int EHI_NO_ERR                     =  0;
        public const int EHI_                           =-10000;
        public const int EHI_ALREADY_STARTED            =-10001;
        public const int EHI_INVALID_THREAD             =-10002;
        public const int EHI_INVALID_DOMDOC             =-10003;
        public const int EHI_ATTRIBUTE_INVALID          =-10004;
        public const int EHI_INVALID_COMMAND            = - 10005;
        public const int EHI_CREATE_FAILED_DOMDOC       =-10006;
        public const int EHI_ARGUMENT_VALUE_INVALID     =-10007;
        public const int EHI_NOW_NOTCONNECTED_WITH_XGEM = -10008;
        public const int EHI_NOT_INITIALIZED            = -10009;
        public const int EHI_NOT_STARTED                =-10010;
        public const int EHI_NOT_CONNECTED             = -10011;
        public const int EHI_READ_CONFIG               = -10012;
        public const int EHI_INVALID_XVALUE            = -10013;
        public const int EHI_FAIL_DELETE_COMPLEXLIST   = -10014;
        public const int EHI_ITEMS_NOT_FOUND           = -10015;
        public const int EHI_ITEMTYPE_MISMATCH         = -10016;
        public const int EHI_INVALID_ITEMCOUNT         = -10017;
        public const int EHI_INVALID_MSGID             = -10018;
        public const int EHI_ARGUMENT_OUT_OF_RANGE     = -10019;
        public const int EHI_INVALID_PARAMETER         = -10020;
        public const int EHI_LICENSE_ERROR              = -10021;
        public const int EHI_FAIL_TO_CREATE_WINDOW      = -10022;
        public const int EHI_INVALID_RECVDATA           = -10023;
        public const int EHI_ATTRIBUTE_MSGNAME_MISMATCH = -10024;
        public const int EHI_ALREADY_INITIALIZED        = -10025;
        public const int EHI_NOT_FILE_MEMORY            = -10026;
        public const int EHI_INCLUDE_FILE_MEMORY        = -10027;
        public const int EHI_INVALID_VID                = -10028;
        public const int EHI_EXCEED_MAX_ITEM_SIZE       = -10029;
        public const int EHI_CREATE_MUTEX               = -10030;
        public const int EHI_INVALID_SECS2_MSG          = -10031;
        public const int EHI_FAIL_DELETE_SECSMSGLIST    = -10032;
        public const int EHI_CREATE_EVENT               = -10033;
        public const int EHI_START_XGEM_PROCESS         = -10034;
        public const int EHI_ALREADY_ATTRIBUTE_LOADED   = -10035;
        public const int EHI_INVALID_OBJTYPE            = -10036;
        public const int EHI_INVALID_ATTRIBUTE_NAME     = -10037;

        /// <summary>
        /// A second band of codes, counting down from -11000, for S2 message and item errors.
        /// </summary>
        public const int EHI_S2 = -11000;
        public const int EHI_S2_INVALID_SIZE = -11001;
        public const int EHI_S2_NOT_ENOUGH_SIZE = -11002;
        public const int EHI_S2_TOO_MANY_ITEMS = -11003;
        public const int EHI_S2_ITEM_FORMAT = -11004;
        public const int EHI_S2_ITEM_COUNT = -11005;
        public const int EHI_S2_ADD_MSG_TO_DB = -11006;
        public const int EHI_S2_INVALID_MSG_ID = -11007;
        public const int EHI_S2_DEL_MSG_FROM_DB = -11008;
        public const int EHI_S2_INVALID_STREAM = -11009;
        public const int EHI_S2_INVALID_FUNC = -11010;
        public const int EHI_S2_INVALID_STRUCT = -11011;
        public const int EHI_S2_INVALID_HEADER = -11012;
        public const int EHI_S2_NO_ITEMS_LEFT = -11013;
        public const int EHI_S2_FORMAT_MISMATCHED = -11014;
        public const int EHI_S2_ITEM_VALUE = -11015;
        public const int EHI_S2_DUPLICATED_MSG = -11016;
        public const int EHI_S2_UNKNOWN_DEV_ID = -11017;
        public const int EHI_S2_UNKNOWN_STREAM = -11018;
        public const int EHI_S2_UNKNOWN_FUNC = -11019;
        public const int EHI_S2_TOO_MANY_LISTS = -11020;

        public const int TIME_OUT = 60; //60초

        /// <summary>
        /// Item format codes are not ordered by size within a family: I8 (24) sits below I1 (25),
        /// U8 (40) below U1 (41), and F8 (32) below F4 (36).
        /// </summary>
        public const int DATA_FORMAT_LIST = 0;
        public const int DATA_FORMAT_BIN = 8;
        public const int DATA_FORMAT_BOOL = 9;
        public const int DATA_FORMAT_ASCII = 16;
        public const int DATA_FORMAT_I1 = 25;
        public const int DATA_FORMAT_I2 = 26;
        public const int DATA_FORMAT_I4 = 28;
        public const int DATA_FORMAT_I8 = 24;
        public const int DATA_FORMAT_U1 = 41;
        public const int DATA_FORMAT_U2 = 42;
        public const int DATA_FORMAT_U4 = 44;
        public const int DATA_FORMAT_U8 = 40;
        public const int DATA_FORMAT_F4 = 36;
        public const int DATA_FORMAT_F8 = 32;

        public const string LICENSE_XGEM200 = "XGem200";
        public const string LICENSE_XGEM300 = "XGem300";
        public const string LICENSE_XGEMEX = "XGemEX";

        /// <summary>
        /// The levels are distinct powers of two, so they can be combined with | without any bits
        /// overlapping.
        /// </summary>
        public const int XLOG_LEVEL_0 = 1;     //Always trace log
        public const int XLOG_LEVEL_1 = 2;
        public const int XLOG_LEVEL_2 = 4;
        public const int XLOG_LEVEL_3 = 8;     //Debug level

        public const int MtrlFormat_Carrier = 13;
        public const int MtrlFormat_Substrate = 14;
        public const int MtrlFormat_Other = 15;

        /// <summary>
        /// 2^24 − 1 = 16777215, the largest value that fits in three bytes.
        /// </summary>
        public const int MAX_ITEMSIZE = 16777215;

        public const short ClassType_None   = 0;
        public const short ClassType_SV     = 1;
        public const short ClassType_DVVAL  = 2;
        public const short ClassType_ECV    = 3;

        public const short MemoryType_None = 0;
        public const short MemoryType_BuiltIn = 1;
        public const short MemoryType_User = 2;
        public const short MemoryType_File = 3;

        /// <summary>
        /// A parse failure returns nDefault instead of throwing. This covers null, empty or
        /// malformed text and out-of-range text such as "3000000000".
        /// </summary>
        public static int Convert_int(string strValue, int nDefault = 0)
        {
            int nrt;
            if (int.TryParse(strValue, out nrt))
            {
                return nrt;
            }
            else
            {
                return nDefault;
            }
        }

        /// <summary>
        /// Unlike Convert_int there is no default parameter: any unparsable text, including a
        /// negative such as "-1", returns 0.
        /// </summary>
        public static uint Convert_UInt(string strValue)
        {
            uint nrt;
            if (uint.TryParse(strValue, out nrt))
            {
                return nrt;
            }
            else
            {
                return 0;
            }
        }

        /// <summary>
        /// Convert.ToInt32 throws OverflowException outside the int range, and that is caught and
        /// mapped to 0. For example, 3000000000 gives 0, so a 0 result can't tell a real zero from
        /// overflow.
        /// </summary>
        public static int Convert_Int(long nValue)
        {
            try
            {
                return System.Convert.ToInt32(nValue);
            }
            catch
            {
                return 0;
            }
        }
        /// <summary>
        /// Uses a plain cast rather than Convert. In the default unchecked context an out-of-range
        /// value keeps its low 16 bits instead of throwing, e.g. 70000 gives 4464 and -1 gives
        /// 65535.
        /// </summary>
        public static UInt16 Convert_UInt16(long nValue)
        {
            try
            {
                return (ushort)(nValue);
            }
            catch
            {
                return 0;
            }
        }

        /// <summary>
        /// Values outside -32768..32767 make Convert.ToInt16 throw, and the result is 0, e.g. 40000
        /// gives 0.
        /// </summary>
        public static Int16 Convert_Int16(long nValue)
        {
            try
            {
                return System.Convert.ToInt16(nValue);
            }
            catch
            {
                return 0;
            }
        }

        /// <summary>
        /// A plain cast like Convert_UInt16: unchecked, so -1 becomes 4294967295 and 4294967296
        /// becomes 0 instead of throwing.
        /// </summary>
        public static uint Convert_UInt(long nValue)
        {
            try
            {
                return (uint)(nValue);
            }
            catch
            {
                return 0;
            }
        }

        /// <summary>
        /// Values outside 0..255 make Convert.ToByte throw, and they map to 0, e.g. 256 gives 0 and
        /// -1 gives 0.
        /// </summary>
        public static Byte Convert_Byte(long nValue)
        {
            try
            {
                return System.Convert.ToByte(nValue);
            }
            catch
            {
                return 0;
            }
        }

        /// <summary>
        /// Same 0..255 rule as the long overload, applied to int input.
        /// </summary>
        public static Byte Convert_Byte(int nValue)
        {
            try
            {
                return System.Convert.ToByte(nValue);
            }
            catch
            {
                return 0;
            }
        }


        /// <summary>
        /// These TryParse wrappers follow Convert_int: null, empty, malformed or out-of-range text
        /// yields the given default.
        /// </summary>
        public static short Convert_short(string strValue, short nDefault = 0)
        {
            short nrt;
            if (short.TryParse(strValue, out nrt))
            {
                return nrt;
            }
            else
            {
                return nDefault;
            }
        }

        public static byte Convert_byte(string strValue, byte nDefault = 0)
        {
            byte nrt;
            if (byte.TryParse(strValue, out nrt))
            {
                return nrt;
            }
            else
            {
                return nDefault;
            }
        }

        public static long Convert_long(string strValue, long lDefault = 0)
        {
            long lrt;
            if (long.TryParse(strValue, out lrt))
            {
                return lrt;
            }
            else
            {
                return lDefault;
            }
        }

        /// <summary>
        /// double.TryParse and float.TryParse here use the current culture, so which decimal
        /// separator is accepted depends on the machine's settings.
        /// </summary>
        public static double Convert_double(string strValue, double dDefault = 0)
        {
            double drt;
            if (double.TryParse(strValue, out drt))
            {
                return drt;
            }
            else
            {
                return dDefault;
            }
        }

        public static float Convert_float(string strValue, float fDefault = 0)
        {
            float frt;
            if (float.TryParse(strValue, out frt))
            {
                return frt;
            }
            else
            {
                return fDefault;
            }
        }

        /// <summary>
        /// Splits strValue on commas and parses token i into laValue[i], for each i below both the
        /// array length and the token count. Unparsable tokens get lDefault, and slots past the
        /// last token keep their old values. For example, "1,x,3" into a 4-element array with
        /// default 0 gives [1, 0, 3, unchanged]. TryParse accepts spaces around a token, and null
        /// or empty text leaves the array untouched. The return value is 0 in every path, so
        /// results come only through laValue.
        /// </summary>
        public static long Convert_long(string strValue, ref long[] laValue, long lDefault = 0)
        {
            long lrt = 0;
            if (!string.IsNullOrEmpty(strValue))
            {
                string[] str = strValue.Split(',');
                if (str != null && laValue != null) { 
                for (int i = 0; i < laValue.Length; i++)
                {
                    if (str != null && str.Length > i) { 
                        laValue[i] = long.TryParse(str[i], out lrt) ? lrt : lDefault;
                        lrt = 0;
                    }
                }
                }
            }

            return 0;
        }

        /// <summary>
        /// Same fill rule as the long[] Convert_long, but tokens outside 0..255 or malformed become
        /// nDefault, e.g. "10,300" gives [10, nDefault]. It returns 0 regardless.
        /// </summary>
        public static byte Convert_byte(string strValue, ref byte[] naValue, byte nDefault = 0)
        {
            byte nrt = 0;
            if (string.IsNullOrEmpty(strValue))
            {
                return 0;
            }

            string[] str = strValue.Split(',');
            if (str!=null && naValue != null )
            {
                for (int i = 0; i < naValue.Length; i++)
                {
                    if (str != null && str.Length > i) { 
                        naValue[i] = byte.TryParse(str[i], out nrt) ? nrt : nDefault;
                        nrt = 0;
                    }
                }
            }

            return 0;
        }

        /// <summary>
        /// Copies the comma-separated tokens into saValue as they are, without trimming. So "a, b"
        /// stores " b" in the second slot, and "a,,b" stores "" in the second slot. Slots past the
        /// last token are left unchanged.
        /// </summary>
        public static int Convert_string(string strValue, ref string[] saValue, string strDefault = null)
        {
            if (string.IsNullOrEmpty(strValue))
            {
                return 0;
            }

            string[] str = strValue.Split(',');
            if (str != null && saValue != null)
            {
                for (int i = 0; i < saValue.Length; i++)
                {
                    if (str != null && str.Length > i)
                    {
                        saValue[i] = str[i];
                    }
                }
            }

            return 0;
        }

        /// <summary>
        /// Returns EHI_INVALID_PARAMETER if any of the first nCount entries is null. A null array
        /// or nCount larger than the array throws inside the try and returns the same code.
        /// </summary>
        public static long IsNullString(long nCount, string[] saValue)
        {
            //null check

            long nRetvalue = 0;

            try { 
                // An nCount of zero or less skips the loop and returns 0 without reading the
                // array. The first null found stops the scan.
                for (long nPIndex = 0; nPIndex < nCount; nPIndex++)
                {
                    if (saValue[nPIndex]==null)
                    {
                        nRetvalue = Global.EHI_INVALID_PARAMETER;
                        break;
                    }
                }
            }
            catch {
                return Global.EHI_INVALID_PARAMETER;
            }

                return nRetvalue;
        }

            /// <summary>
            /// Adds up the per-group counts in naPCount, writes the total to nParamSum, and returns
            /// EHI_INVALID_PARAMETER when saPNames has fewer entries than that total. For example,
            /// naPCount {2, 3} with 4 names sets nParamSum to 5 and returns the error. A null
            /// naPCount or saPNames throws, is caught and returns the same code. A null naPCount
            /// also leaves nParamSum as the caller had it.
            /// </summary>
            public static long IsParamNamesLength(long[] naPCount, string[] saPNames, ref long nParamSum)
        {
            long nRetvalue = 0;
            long nPCountSum;
            try { 
            nPCountSum = 0;
            foreach (long nValue in naPCount)
                if (nValue != null)
                    nPCountSum += nValue;

            nParamSum = nPCountSum;

            if (saPNames.Length < nPCountSum)
            {
                nRetvalue = EHI_INVALID_PARAMETER;

            }
            }
            catch {
                return Global.EHI_INVALID_PARAMETER;
            }
                return nRetvalue;
        }

        /// <summary>
        /// Walks the first nCount entries inside a try. A null array or an nCount past the array
        /// length throws and is returned as EHI_INVALID_PARAMETER, while an nCount of zero or less
        /// returns 0.
        /// </summary>
        public static long IsNullLong(long nCount, long[] saValue)
        {
            //null check

            long nRetvalue = 0;

            try { 
                for (long nPIndex = 0; nPIndex < nCount; nPIndex++)
                {
                    if (saValue[nPIndex] == null )
                    {
                        nRetvalue = Global.EHI_INVALID_PARAMETER;
                        break;
                    }

                }
            }
            catch{
                return Global.EHI_INVALID_PARAMETER;
            }

            return nRetvalue;
        }
    }
}
