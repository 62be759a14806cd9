// Stand-in for the native half of XSecsMsg_C40_02 (Module1, the XSM_* functions and XsmFreeBSTR),
// which is outside code and not available here. It does the real work: a message object behind a
// void* handle with a fixed-length header (name, type, id, value) and a SECS-II body in SEMI E5
// encoding, read back with its own position, turned into bytes and loaded again.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Text;

namespace XSecsMsg_C40_02
{
    /// <summary>
    /// Keeps message objects in a locked dictionary under counting handles that travel as void* and
    /// are looked up again on each call; a handle that has been deleted makes Get throw
    /// ObjectDisposedException. Each object holds a header (name, type, id, value) and a body of
    /// SECS-II items. XSM_getHeaderBytes lays the header out as a zero-padded name of at most 63
    /// bytes in a 64-byte field, followed by three little-endian Int32s, 76 bytes in all. The
    /// writers append items in SEMI E5 form with big-endian data. The readers walk the body from
    /// ReadPos, which only XSM_loadStream resets; on XSM_ERR_END or XSM_ERR_TYPE they leave ReadPos
    /// unchanged. XSM_makeStream copies the body into Stream, which is what XSM_getStream and
    /// XSM_getMsgLength report. Strings handed out are HGlobal blocks: the log text is for
    /// XsmFreeBSTR, and the name buffer is freed by the next name request or by XSM_DeleteObject.
    /// </summary>
    internal static unsafe class Module1
    {
        public const int XSM_NAME_LENGTH = 64;
        public const int XSM_HEAD_LENGTH = XSM_NAME_LENGTH + 12;
        public const int XSM_ERR_END = -1;   // no item left to read
        public const int XSM_ERR_TYPE = -2;  // the next item has another format
        public const int XSM_ERR_ARG = -3;   // a bad handle, buffer or length

        public const int FMT_LIST = 0, FMT_BIN = 8, FMT_BOOL = 9, FMT_ASCII = 16, FMT_I8 = 24, FMT_I1 = 25,
            FMT_I2 = 26, FMT_I4 = 28, FMT_F8 = 32, FMT_F4 = 36, FMT_U8 = 40, FMT_U1 = 41, FMT_U2 = 42, FMT_U4 = 44;

        private sealed class XsmObject
        {
            public string Name = "";
            public int Type, Id, Value;
            public List<byte> Body = new List<byte>();
            public int ReadPos;
            public byte[] Stream = new byte[0];
            public IntPtr NameBuffer;
        }

        private static readonly Dictionary<long, XsmObject> s_objects = new Dictionary<long, XsmObject>();
        private static long s_lastHandle;

        private static XsmObject Get(void* p)
        {
            lock (s_objects)
            {
                XsmObject o;
                if (!s_objects.TryGetValue((long)p, out o)) throw new ObjectDisposedException("XSecsMsg");
                return o;
            }
        }

        public static void* XSM_CreateObject()
        {
            lock (s_objects)
            {
                s_objects.Add(++s_lastHandle, new XsmObject());
                return (void*)s_lastHandle;
            }
        }

        public static void XSM_DeleteObject(void* p)
        {
            XsmObject o;
            lock (s_objects)
            {
                if (!s_objects.TryGetValue((long)p, out o)) return;
                s_objects.Remove((long)p);
            }
            if (o.NameBuffer != IntPtr.Zero) Marshal.FreeHGlobal(o.NameBuffer);
        }

        public static sbyte* XSM_getMsgName4Header(void* p)
        {
            XsmObject o = Get(p);
            if (o.NameBuffer != IntPtr.Zero) Marshal.FreeHGlobal(o.NameBuffer);
            o.NameBuffer = ToNative(o.Name);
            return (sbyte*)o.NameBuffer;
        }

        public static void XSM_setMsgName4Header(void* p, byte* pName, int nLength)
        {
            Get(p).Name = pName == null ? "" : Encoding.Default.GetString(pName, Math.Min(nLength, XSM_NAME_LENGTH - 1));
        }

        public static int XSM_getMsgType4Header(void* p) { return Get(p).Type; }
        public static void XSM_setMsgType4Header(void* p, _eMessageType eType) { Get(p).Type = (int)eType; }
        public static int XSM_getMsgId4Header(void* p) { return Get(p).Id; }
        public static void XSM_setMsgId4Header(void* p, int nId) { Get(p).Id = nId; }
        public static int XSM_getValue4Header(void* p) { return Get(p).Value; }
        public static void XSM_setValue4Header(void* p, int nValue) { Get(p).Value = nValue; }
        public static int XSM_getHeadLength(void* p) { return XSM_HEAD_LENGTH; }
        public static int XSM_getMsgLength(void* p) { return Get(p).Stream.Length; }

        public static int XSM_makeStream(void* p)
        {
            XsmObject o = Get(p);
            o.Stream = o.Body.ToArray();
            return o.Stream.Length;
        }

        public static int XSM_getHeaderBytes(void* p, byte* pDest, int nLength)
        {
            if (pDest == null || nLength < XSM_HEAD_LENGTH) return XSM_ERR_ARG;
            XsmObject o = Get(p);
            for (int i = 0; i < XSM_HEAD_LENGTH; i++) pDest[i] = 0;
            byte[] name = Encoding.Default.GetBytes(o.Name);
            for (int i = 0; i < name.Length && i < XSM_NAME_LENGTH - 1; i++) pDest[i] = name[i];
            PutInt32(pDest + XSM_NAME_LENGTH, o.Type);
            PutInt32(pDest + XSM_NAME_LENGTH + 4, o.Id);
            PutInt32(pDest + XSM_NAME_LENGTH + 8, o.Value);
            return XSM_HEAD_LENGTH;
        }

        public static int XSM_setHeaderBytes(void* p, byte* pSrc, int nLength)
        {
            if (pSrc == null || nLength < XSM_HEAD_LENGTH) return XSM_ERR_ARG;
            XsmObject o = Get(p);
            int n = 0;
            while (n < XSM_NAME_LENGTH && pSrc[n] != 0) n++;
            o.Name = Encoding.Default.GetString(pSrc, n);
            o.Type = GetInt32(pSrc + XSM_NAME_LENGTH);
            o.Id = GetInt32(pSrc + XSM_NAME_LENGTH + 4);
            o.Value = GetInt32(pSrc + XSM_NAME_LENGTH + 8);
            return 0;
        }

        public static int XSM_getStream(void* p, byte* pDest, int nLength)
        {
            XsmObject o = Get(p);
            if (nLength < o.Stream.Length || (pDest == null && o.Stream.Length > 0)) return XSM_ERR_ARG;
            for (int i = 0; i < o.Stream.Length; i++) pDest[i] = o.Stream[i];
            return o.Stream.Length;
        }

        public static int XSM_loadStream(void* p, byte* pSrc, int nLength)
        {
            if (nLength < 0 || (pSrc == null && nLength > 0)) return XSM_ERR_ARG;
            XsmObject o = Get(p);
            o.Body = new List<byte>(nLength);
            for (int i = 0; i < nLength; i++) o.Body.Add(pSrc[i]);
            o.Stream = o.Body.ToArray();
            o.ReadPos = 0;
            return 0;
        }

        // Writers: each appends one SECS-II item (format byte, big-endian length, big-endian data).
        public static int XSM_setListItem(void* p, int nItems)
        {
            if (nItems < 0) return XSM_ERR_ARG;
            AppendHeader(Get(p).Body, FMT_LIST, nItems);
            return 0;
        }

        public static int XSM_setAsciiItem(void* p, byte* pValue, int nLength) { return SetItem(p, FMT_ASCII, pValue, nLength, 1); }
        public static int XSM_setBinaryItem(void* p, byte* pValue, int nCount) { return SetItem(p, FMT_BIN, pValue, nCount, 1); }
        public static int XSM_setU1Item(void* p, byte* pValue, int nCount) { return SetItem(p, FMT_U1, pValue, nCount, 1); }
        public static int XSM_setU2Item(void* p, ushort* pValue, int nCount) { return SetItem(p, FMT_U2, (byte*)pValue, nCount, 2); }
        public static int XSM_setU4Item(void* p, uint* pValue, int nCount) { return SetItem(p, FMT_U4, (byte*)pValue, nCount, 4); }
        public static int XSM_setI4Item(void* p, int* pValue, int nCount) { return SetItem(p, FMT_I4, (byte*)pValue, nCount, 4); }

        /// <summary>Appends bytes that already hold whole SECS-II items.</summary>
        public static int XSM_setUnknownItem(void* p, byte* pValue, int nLength)
        {
            if (nLength < 0 || (pValue == null && nLength > 0)) return XSM_ERR_ARG;
            List<byte> body = Get(p).Body;
            for (int i = 0; i < nLength; i++) body.Add(pValue[i]);
            return 0;
        }

        // Readers: each takes the item at the read position and moves past it.
        public static int XSM_getCurrItemType(void* p)
        {
            XsmObject o = Get(p);
            int fmt, len, data;
            return ReadHeader(o, o.ReadPos, out fmt, out len, out data) ? fmt : XSM_ERR_END;
        }

        public static int XSM_getCurrItemCount(void* p)
        {
            XsmObject o = Get(p);
            int fmt, len, data;
            if (!ReadHeader(o, o.ReadPos, out fmt, out len, out data)) return XSM_ERR_END;
            return fmt == FMT_LIST ? len : len / ElementSize(fmt);
        }

        public static int XSM_getCurrUnknownItemSize(void* p)
        {
            XsmObject o = Get(p);
            int fmt, len, data;
            if (!ReadHeader(o, o.ReadPos, out fmt, out len, out data)) return XSM_ERR_END;
            return fmt == FMT_LIST ? SkipItem(o, o.ReadPos) - o.ReadPos : data - o.ReadPos + len;
        }

        public static int XSM_getListItem(void* p, int* pCount)
        {
            XsmObject o = Get(p);
            int fmt, len, data;
            if (!ReadHeader(o, o.ReadPos, out fmt, out len, out data)) return XSM_ERR_END;
            if (fmt != FMT_LIST) return XSM_ERR_TYPE;
            *pCount = len;
            o.ReadPos = data;
            return 0;
        }

        public static int XSM_getAsciiItem(void* p, byte* pDest, int nMax, int* pCount) { return GetItem(p, FMT_ASCII, pDest, nMax, 1, pCount); }
        public static int XSM_getU1Item(void* p, byte* pDest, int nMax, int* pCount) { return GetItem(p, FMT_U1, pDest, nMax, 1, pCount); }
        public static int XSM_getI4Item(void* p, int* pDest, int nMax, int* pCount) { return GetItem(p, FMT_I4, (byte*)pDest, nMax, 4, pCount); }

        public static sbyte* XSM_getSecsLog(void* p)
        {
            XsmObject o = Get(p);
            StringBuilder sb = new StringBuilder();
            sb.AppendFormat("{0} type={1} id={2} value={3}", o.Name, o.Type, o.Id, o.Value);
            int pos = 0;
            while (pos < o.Body.Count)
            {
                sb.AppendLine();
                pos = LogItem(o, pos, 0, sb);
            }
            return (sbyte*)ToNative(sb.ToString());
        }

        public static void XsmFreeBSTR(void* p)
        {
            if (p != null) Marshal.FreeHGlobal((IntPtr)p);
        }

        private static IntPtr ToNative(string s)
        {
            byte[] b = Encoding.Default.GetBytes(s);
            IntPtr mem = Marshal.AllocHGlobal(b.Length + 1);
            Marshal.Copy(b, 0, mem, b.Length);
            Marshal.WriteByte(mem, b.Length, 0);
            return mem;
        }

        private static void PutInt32(byte* p, int v) { p[0] = (byte)v; p[1] = (byte)(v >> 8); p[2] = (byte)(v >> 16); p[3] = (byte)(v >> 24); }
        private static int GetInt32(byte* p) { return p[0] | (p[1] << 8) | (p[2] << 16) | (p[3] << 24); }

        private static int ElementSize(int fmt)
        {
            switch (fmt)
            {
                case FMT_I2: case FMT_U2: return 2;
                case FMT_I4: case FMT_U4: case FMT_F4: return 4;
                case FMT_I8: case FMT_U8: case FMT_F8: return 8;
                default: return 1;
            }
        }

        private static void AppendHeader(List<byte> body, int fmt, int len)
        {
            int nLenBytes = len > 0xFFFF ? 3 : (len > 0xFF ? 2 : 1);
            body.Add((byte)((fmt << 2) | nLenBytes));
            for (int i = nLenBytes - 1; i >= 0; i--) body.Add((byte)(len >> (8 * i)));
        }

        private static int SetItem(void* p, int fmt, byte* pValue, int nCount, int size)
        {
            if (nCount < 0 || (pValue == null && nCount > 0)) return XSM_ERR_ARG;
            List<byte> body = Get(p).Body;
            AppendHeader(body, fmt, nCount * size);
            for (int i = 0; i < nCount; i++)
                for (int b = size - 1; b >= 0; b--) body.Add(pValue[i * size + b]);
            return 0;
        }

        private static bool ReadHeader(XsmObject o, int pos, out int fmt, out int len, out int data)
        {
            fmt = len = data = 0;
            if (pos >= o.Body.Count) return false;
            int nLenBytes = o.Body[pos] & 3;
            if (nLenBytes == 0 || pos + 1 + nLenBytes > o.Body.Count) return false;
            fmt = o.Body[pos] >> 2;
            for (int i = 0; i < nLenBytes; i++) len = (len << 8) | o.Body[pos + 1 + i];
            data = pos + 1 + nLenBytes;
            return fmt == FMT_LIST || data + len <= o.Body.Count;
        }

        private static int SkipItem(XsmObject o, int pos)
        {
            int fmt, len, data;
            if (!ReadHeader(o, pos, out fmt, out len, out data)) return o.Body.Count;
            if (fmt != FMT_LIST) return data + len;
            for (int i = 0; i < len; i++) data = SkipItem(o, data);
            return data;
        }

        private static int GetItem(void* p, int fmt, byte* pDest, int nMax, int size, int* pCount)
        {
            XsmObject o = Get(p);
            int f, len, data;
            if (!ReadHeader(o, o.ReadPos, out f, out len, out data)) return XSM_ERR_END;
            if (f != fmt) return XSM_ERR_TYPE;
            int nCount = len / size;
            for (int i = 0; i < nCount && i < nMax; i++)
                for (int b = 0; b < size; b++) pDest[i * size + b] = o.Body[data + i * size + size - 1 - b];
            *pCount = nCount;
            o.ReadPos = data + len;
            return 0;
        }

        private static int LogItem(XsmObject o, int pos, int depth, StringBuilder sb)
        {
            int fmt, len, data;
            string indent = new string(' ', depth * 2);
            if (!ReadHeader(o, pos, out fmt, out len, out data))
            {
                sb.Append(indent).Append("<?>");
                return o.Body.Count;
            }
            if (fmt == FMT_LIST)
            {
                sb.Append(indent).AppendFormat("<L [{0}]", len);
                for (int i = 0; i < len; i++)
                {
                    sb.AppendLine();
                    data = LogItem(o, data, depth + 1, sb);
                }
                sb.AppendLine().Append(indent).Append(">");
                return data;
            }
            byte[] raw = o.Body.GetRange(data, len).ToArray();
            if (fmt == FMT_ASCII)
            {
                sb.Append(indent).AppendFormat("<A \"{0}\">", Encoding.Default.GetString(raw));
                return data + len;
            }
            int size = ElementSize(fmt);
            sb.Append(indent).Append('<').Append(FormatName(fmt));
            for (int i = 0; i + size <= raw.Length; i += size)
            {
                ulong v = 0;
                for (int b = 0; b < size; b++) v = (v << 8) | raw[i + b];
                sb.Append(' ');
                switch (fmt)
                {
                    case FMT_I1: sb.Append((sbyte)v); break;
                    case FMT_I2: sb.Append((short)v); break;
                    case FMT_I4: sb.Append((int)v); break;
                    case FMT_I8: sb.Append((long)v); break;
                    case FMT_F4: sb.Append(BitConverter.ToSingle(BitConverter.GetBytes((uint)v), 0)); break;
                    case FMT_F8: sb.Append(BitConverter.Int64BitsToDouble((long)v)); break;
                    default: sb.Append(v); break;
                }
            }
            sb.Append('>');
            return data + len;
        }

        private static string FormatName(int fmt)
        {
            switch (fmt)
            {
                case FMT_BIN: return "B";
                case FMT_BOOL: return "BOOLEAN";
                case FMT_I1: return "I1";
                case FMT_I2: return "I2";
                case FMT_I4: return "I4";
                case FMT_I8: return "I8";
                case FMT_F4: return "F4";
                case FMT_F8: return "F8";
                case FMT_U1: return "U1";
                case FMT_U2: return "U2";
                case FMT_U4: return "U4";
                case FMT_U8: return "U8";
                default: return "?" + fmt;
            }
        }
    }
}
