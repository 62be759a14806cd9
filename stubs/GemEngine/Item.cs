// Stand-in for the GEM engine process: one SECS-II item (SEMI E5) of the messages that the
// stand-in exchanges with the library. It reads the bodies the library sends (every format,
// U2/U4 and XValue items too), writes its own through XSecsMsg's Set*Item calls, and parses the
// SML-like text typed on the stand-in's standard input.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;
using XSecsMsg_C40_02;

namespace GemEngine
{
    /// <summary>SEMI E5 format codes.</summary>
    public enum Format { L = 0, B = 8, BOOLEAN = 9, A = 16, I8 = 24, I1 = 25, I2 = 26, I4 = 28, F8 = 32, F4 = 36, U8 = 40, U1 = 41, U2 = 42, U4 = 44 }

    /// <summary>
    /// A list of items, or the values of one format kept as their big-endian bytes.
    /// </summary>
    public sealed class Item
    {
        public readonly Format Fmt;
        public readonly List<Item> Items = new List<Item>();
        public readonly byte[] Raw;

        private Item(Format fmt, byte[] raw)
        {
            Fmt = fmt;
            Raw = raw ?? new byte[0];
        }

        public static Item L(IEnumerable<Item> items)
        {
            Item item = new Item(Format.L, null);
            item.Items.AddRange(items);
            return item;
        }

        public static Item L(params Item[] items) { return L((IEnumerable<Item>)items); }
        public static Item A(string s) { return new Item(Format.A, Encoding.Default.GetBytes(s ?? "")); }
        public static Item U1(params long[] values) { return Of(Format.U1, values.Select(v => (ulong)v)); }
        public static Item I4(params long[] values) { return Of(Format.I4, values.Select(v => (ulong)v)); }

        /// <summary>Values given as their bits (a float's bits for F4/F8), low bytes kept.</summary>
        public static Item Of(Format fmt, IEnumerable<ulong> bits)
        {
            int n = Size(fmt);
            List<byte> raw = new List<byte>();
            foreach (ulong v in bits)
                for (int b = n - 1; b >= 0; b--) raw.Add((byte)(v >> (8 * b)));
            return new Item(fmt, raw.ToArray());
        }

        public static int Size(Format fmt)
        {
            switch (fmt)
            {
                case Format.I2: case Format.U2: return 2;
                case Format.I4: case Format.U4: case Format.F4: return 4;
                case Format.I8: case Format.U8: case Format.F8: return 8;
                default: return 1;
            }
        }

        public Item this[int i] { get { return Items[i]; } }
        public int Count { get { return Fmt == Format.L ? Items.Count : Raw.Length / Size(Fmt); } }

        /// <summary>Value i as a number, whatever the format.</summary>
        public double Value(int i)
        {
            int n = Size(Fmt);
            ulong v = 0;
            for (int b = 0; b < n; b++) v = (v << 8) | Raw[i * n + b];
            switch (Fmt)
            {
                case Format.I1: return (sbyte)v;
                case Format.I2: return (short)v;
                case Format.I4: return (int)v;
                case Format.I8: return (long)v;
                case Format.F4: return BitConverter.ToSingle(BitConverter.GetBytes((uint)v), 0);
                case Format.F8: return BitConverter.Int64BitsToDouble((long)v);
                default: return v;
            }
        }

        /// <summary>Value i as a whole number (an ASCII item's text as a number, 0 when there is none).</summary>
        public long N(int i = 0)
        {
            long n;
            if (Fmt == Format.A) return long.TryParse(Text, out n) ? n : 0;
            return Fmt != Format.L && i < Count ? (long)Value(i) : 0;
        }

        public long[] Ns { get { return Enumerable.Range(0, Fmt == Format.L ? 0 : Count).Select(i => N(i)).ToArray(); } }

        /// <summary>An ASCII item's text, the values of a number item, or "" for a list.</summary>
        public string Text
        {
            get
            {
                if (Fmt == Format.A) return Encoding.Default.GetString(Raw);
                if (Fmt == Format.L) return "";
                return string.Join(" ", Enumerable.Range(0, Count).Select(i => Value(i).ToString(CultureInfo.InvariantCulture)));
            }
        }

        /// <summary>
        /// The same value in the four formats the library's readers know (L, A, U1, I4): binary and
        /// boolean become U1, other whole numbers I4, floats their text.
        /// </summary>
        public Item Norm()
        {
            switch (Fmt)
            {
                case Format.L: return L(Items.Select(i => i.Norm()));
                case Format.A: case Format.U1: case Format.I4: return this;
                case Format.B: case Format.BOOLEAN: return new Item(Format.U1, Raw);
                case Format.F4: case Format.F8: return A(Text);
                default: return I4(Ns);
            }
        }

        //------------------------------------------------------------------
        // Wire form (SEMI E5) and XSecsMsg
        //------------------------------------------------------------------

        /// <summary>Reads every item of buf[pos..end).</summary>
        public static List<Item> Parse(byte[] buf, int pos, int end)
        {
            List<Item> items = new List<Item>();
            while (pos < end) items.Add(Parse(buf, ref pos, end));
            return items;
        }

        private static Item Parse(byte[] buf, ref int pos, int end)
        {
            int nLenBytes = buf[pos] & 3, len = 0;
            Format fmt = (Format)(buf[pos++] >> 2);
            for (int i = 0; i < nLenBytes; i++) len = (len << 8) | buf[pos++];
            if (fmt == Format.L)
            {
                Item list = L();
                for (int i = 0; i < len; i++) list.Items.Add(Parse(buf, ref pos, end));
                return list;
            }
            if (pos + len > end) throw new FormatException("item runs past the end of the body");
            byte[] raw = new byte[len];
            Array.Copy(buf, pos, raw, 0, len);
            pos += len;
            return new Item(fmt, raw);
        }

        private void Encode(List<byte> o)
        {
            int len = Fmt == Format.L ? Items.Count : Raw.Length;
            int nLenBytes = len > 0xFFFF ? 3 : (len > 0xFF ? 2 : 1);
            o.Add((byte)(((int)Fmt << 2) | nLenBytes));
            for (int i = nLenBytes - 1; i >= 0; i--) o.Add((byte)(len >> (8 * i)));
            if (Fmt == Format.L) Items.ForEach(i => i.Encode(o));
            else o.AddRange(Raw);
        }

        /// <summary>Appends this item to the body of msg.</summary>
        public void WriteTo(XSecsMsg msg)
        {
            switch (Fmt)
            {
                case Format.L: msg.SetListItem(Items.Count); Items.ForEach(i => i.WriteTo(msg)); break;
                case Format.A: msg.SetAsciiItem(Text); break;
                case Format.B: msg.SetBinaryItem(Raw); break;
                case Format.U1: msg.SetU1Item(Raw); break;
                case Format.U2: msg.SetU2Item(Ns.Select(v => (ushort)v).ToArray()); break;
                case Format.U4: msg.SetU4Item(Ns.Select(v => (uint)v).ToArray()); break;
                case Format.I4: msg.SetI4Item(Ns.Select(v => (int)v).ToArray()); break;
                default:
                    List<byte> o = new List<byte>();
                    Encode(o);
                    msg.SetUnknownItem(o.ToArray());
                    break;
            }
        }

        //------------------------------------------------------------------
        // SML-like text: <L [2] <A "LP1"> <U1 3>>, <A LP1>, <I4 -1 2>, <B 0x01 2>, <F4 1.5>
        //------------------------------------------------------------------

        /// <summary>Splits text into '&lt;', '&gt;', "quoted strings" and words.</summary>
        public static Queue<string> Tokens(string s)
        {
            Queue<string> tokens = new Queue<string>();
            for (int i = 0; i < s.Length;)
            {
                char c = s[i];
                if (char.IsWhiteSpace(c)) { i++; continue; }
                int j = i + 1;
                if (c == '"')
                {
                    j = s.IndexOf('"', i + 1) + 1;
                    if (j == 0) throw new FormatException("missing closing quote");
                }
                else if (c != '<' && c != '>')
                {
                    while (j < s.Length && !char.IsWhiteSpace(s[j]) && "<>\"".IndexOf(s[j]) < 0) j++;
                }
                tokens.Enqueue(s.Substring(i, j - i));
                i = j;
            }
            return tokens;
        }

        /// <summary>Reads one item, starting at its '&lt;'.</summary>
        public static Item ParseSml(Queue<string> t)
        {
            if (t.Count == 0 || t.Dequeue() != "<") throw new FormatException("an item starts with <");
            string sName = t.Dequeue().Split('[')[0].ToUpperInvariant();
            Format fmt;
            if (sName == "BOOL") fmt = Format.BOOLEAN;
            else if (!Enum.TryParse(sName, out fmt) || !Enum.IsDefined(typeof(Format), fmt)) throw new FormatException("unknown item format " + sName);
            List<Item> items = new List<Item>();
            List<string> words = new List<string>();
            while (t.Count > 0 && t.Peek() != ">")
            {
                if (t.Peek() == "<") items.Add(ParseSml(t));
                else if (!t.Peek().StartsWith("[")) words.Add(t.Dequeue().Trim('"'));
                else t.Dequeue();
            }
            if (t.Count == 0) throw new FormatException("missing >");
            t.Dequeue();
            if (fmt == Format.L) return L(items);
            if (fmt == Format.A) return A(string.Join(" ", words));
            return Of(fmt, words.Select(w => Bits(fmt, w)));
        }

        private static ulong Bits(Format fmt, string w)
        {
            ulong u;
            if (fmt == Format.F4) return BitConverter.ToUInt32(BitConverter.GetBytes(float.Parse(w, CultureInfo.InvariantCulture)), 0);
            if (fmt == Format.F8) return (ulong)BitConverter.DoubleToInt64Bits(double.Parse(w, CultureInfo.InvariantCulture));
            if (fmt == Format.BOOLEAN && bool.TryParse(w, out bool f)) return f ? 1UL : 0UL;
            if (w.StartsWith("0x", StringComparison.OrdinalIgnoreCase)) return Convert.ToUInt64(w.Substring(2), 16);
            return ulong.TryParse(w, out u) ? u : (ulong)long.Parse(w);
        }
    }
}
