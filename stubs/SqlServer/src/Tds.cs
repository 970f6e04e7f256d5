// Stand-in for Microsoft SQL Server: the TDS 7.4 wire format (packets, tokens, types) as SqlClient speaks it.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Sockets;
using System.Numerics;
using System.Text;

namespace SqlServerStandIn
{
    /// <summary>Builds one TDS response message and sends it in packets of the agreed size.</summary>
    sealed class TdsWriter
    {
        readonly Stream net; readonly MemoryStream buf = new();
        public int PacketSize = 4096;
        byte packetId = 1;
        public static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };   // SQL_Latin1_General_CP1_CI_AS
        public static readonly Encoding Ansi;

        static TdsWriter()
        {
            Encoding.RegisterProvider(CodePagesEncodingProvider.Instance);
            Ansi = Encoding.GetEncoding(1252);
        }

        public TdsWriter(Stream s) { net = s; }

        public void Byte(byte b) => buf.WriteByte(b);
        public void Bytes(byte[] b) => buf.Write(b, 0, b.Length);
        public void UShort(int v) { buf.WriteByte((byte)v); buf.WriteByte((byte)(v >> 8)); }
        public void Int(int v) => Bytes(BitConverter.GetBytes(v));
        public void UInt(uint v) => Bytes(BitConverter.GetBytes(v));
        public void Long(long v) => Bytes(BitConverter.GetBytes(v));
        public void BVarChar(string s) { s ??= ""; Byte((byte)s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
        public void UsVarChar(string s) { s ??= ""; UShort(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }

        /// <summary>Sends what is buffered; <paramref name="last"/> marks the end of the message.</summary>
        public void Flush(bool last, byte type = 0x04)
        {
            var data = buf.ToArray(); int off = 0, max = PacketSize - 8;
            while (data.Length - off > max || (last && off <= data.Length))
            {
                int n = Math.Min(max, data.Length - off);
                bool eom = last && off + n == data.Length;
                var pkt = new byte[n + 8];
                pkt[0] = type; pkt[1] = (byte)(eom ? 1 : 0); pkt[2] = (byte)((n + 8) >> 8); pkt[3] = (byte)(n + 8); pkt[6] = packetId++;
                Buffer.BlockCopy(data, off, pkt, 8, n);
                net.Write(pkt, 0, pkt.Length);
                off += n;
                if (eom) break;
            }
            buf.SetLength(0);
            if (off < data.Length) buf.Write(data, off, data.Length - off);
            if (last) net.Flush();
        }

        public int Buffered => (int)buf.Length;

        // ---------------- tokens ----------------

        public void Done(byte token, ushort status, ushort curCmd, long count)
        {
            Byte(token); UShort(status); UShort(curCmd); Long(count);
        }

        public void Message(bool error, int number, byte state, byte cls, string msg, string proc, int line)
        {
            var w = new MemoryStream();
            void B(byte[] b) => w.Write(b, 0, b.Length);
            B(BitConverter.GetBytes(number)); w.WriteByte(state); w.WriteByte(cls);
            B(BitConverter.GetBytes((ushort)msg.Length)); B(Encoding.Unicode.GetBytes(msg));
            // Every info and error message carries this fixed server name, whereas SQL Server
            // sends its own server name.
            string server = "SQLSTANDIN"; w.WriteByte((byte)server.Length); B(Encoding.Unicode.GetBytes(server));
            proc ??= ""; w.WriteByte((byte)proc.Length); B(Encoding.Unicode.GetBytes(proc));
            B(BitConverter.GetBytes(line));
            Byte(error ? (byte)0xAA : (byte)0xAB); UShort((int)w.Length); Bytes(w.ToArray());
        }

        public void EnvChange(byte type, byte[] newVal, byte[] oldVal)
        {
            Byte(0xE3); UShort(1 + newVal.Length + oldVal.Length); Byte(type); Bytes(newVal); Bytes(oldVal);
        }

        public static byte[] BStr(string s) { var b = Encoding.Unicode.GetBytes(s ?? ""); var r = new byte[b.Length + 1]; r[0] = (byte)(s ?? "").Length; b.CopyTo(r, 1); return r; }
        public static byte[] BBytes(byte[] b) { var r = new byte[b.Length + 1]; r[0] = (byte)b.Length; b.CopyTo(r, 1); return r; }

        public void ColMetadata(List<OutCol> cols)
        {
            Byte(0x81); UShort(cols.Count);
            foreach (var c in cols)
            {
                UInt(0);
                // Every column is flagged nullable here whatever its definition, whereas SQL
                // Server sets the nullable flag from the column.
                UShort(0x01 | 0x08 | (c.Identity ? 0x10 : 0));
                TypeInfo(c.Type);
                BVarChar(c.Name);
            }
        }

        public void Row(List<OutCol> cols, object[] vals)
        {
            Byte(0xD1);
            for (int i = 0; i < cols.Count; i++) Value(cols[i].Type, vals[i]);
        }

        /// <summary>
        /// date columns go out as datetime, and text, ntext and image go out as the matching max
        /// types, so clients see other types than SQL Server would send for them.
        /// </summary>
        static SqlType Wire(SqlType t) => t.Kind switch
        {
            TypeKind.Null => SqlType.Int, TypeKind.Text => SqlType.VarCharMax, TypeKind.NText => SqlType.NVarCharMax, TypeKind.Image => SqlType.VarBinaryMax,
            TypeKind.Date => SqlType.DateTime, _ => t
        };

        static int DecSize(int p) => p <= 9 ? 5 : p <= 19 ? 9 : p <= 28 ? 13 : 17;

        public void TypeInfo(SqlType t)
        {
            t = Wire(t);
            switch (t.Kind)
            {
                case TypeKind.Bit: Byte(0x68); Byte(1); break;
                case TypeKind.TinyInt: Byte(0x26); Byte(1); break;
                case TypeKind.SmallInt: Byte(0x26); Byte(2); break;
                case TypeKind.Int: Byte(0x26); Byte(4); break;
                case TypeKind.BigInt: Byte(0x26); Byte(8); break;
                case TypeKind.Decimal: Byte(0x6C); Byte((byte)DecSize(t.Precision)); Byte(t.Precision); Byte(t.Scale); break;
                case TypeKind.Money: Byte(0x6E); Byte(8); break;
                case TypeKind.SmallMoney: Byte(0x6E); Byte(4); break;
                case TypeKind.Float: Byte(0x6D); Byte(8); break;
                case TypeKind.Real: Byte(0x6D); Byte(4); break;
                case TypeKind.DateTime: Byte(0x6F); Byte(8); break;
                case TypeKind.SmallDateTime: Byte(0x6F); Byte(4); break;
                case TypeKind.UniqueIdentifier: Byte(0x24); Byte(16); break;
                case TypeKind.Char: case TypeKind.VarChar:
                    // Every character column carries the same fixed collation here, not the
                    // column's own collation as SQL Server sends it.
                    Byte(t.Kind == TypeKind.Char ? (byte)0xAF : (byte)0xA7); UShort(t.Length < 0 ? 0xFFFF : Math.Min(8000, Math.Max(1, t.Length))); Bytes(Collation); break;
                case TypeKind.NChar: case TypeKind.NVarChar:
                    Byte(t.Kind == TypeKind.NChar ? (byte)0xEF : (byte)0xE7); UShort(t.Length < 0 ? 0xFFFF : Math.Min(8000, Math.Max(1, t.Length) * 2)); Bytes(Collation); break;
                case TypeKind.Binary: case TypeKind.VarBinary:
                    Byte(t.Kind == TypeKind.Binary ? (byte)0xAD : (byte)0xA5); UShort(t.Length < 0 ? 0xFFFF : Math.Min(8000, Math.Max(1, t.Length))); break;
                default: throw new InvalidOperationException("type " + t);
            }
        }

        public void Value(SqlType t, object v)
        {
            t = Wire(t);
            bool plp = (t.IsString || t.IsBinary) && t.Length < 0;
            if (v == null)
            {
                if (plp) Long(-1);
                else if (t.IsString || t.IsBinary) UShort(0xFFFF);
                else Byte(0);
                return;
            }
            switch (t.Kind)
            {
                case TypeKind.Bit: Byte(1); Byte((bool)v ? (byte)1 : (byte)0); return;
                case TypeKind.TinyInt: Byte(1); Byte(Convert.ToByte(v)); return;
                case TypeKind.SmallInt: Byte(2); UShort(Convert.ToInt16(v)); return;
                case TypeKind.Int: Byte(4); Int(Convert.ToInt32(v)); return;
                case TypeKind.BigInt: Byte(8); Long(Convert.ToInt64(v)); return;
                case TypeKind.Decimal:
                    {
                        decimal d = Math.Round(Convert.ToDecimal(v), t.Scale, MidpointRounding.AwayFromZero);
                        int size = DecSize(t.Precision);
                        var mag = BigInteger.Parse(Math.Abs(d).ToString("F" + t.Scale, System.Globalization.CultureInfo.InvariantCulture).Replace(".", ""));
                        var raw = mag.ToByteArray(); var outb = new byte[size - 1];
                        Array.Copy(raw, outb, Math.Min(raw.Length, outb.Length));
                        Byte((byte)size); Byte(d < 0 ? (byte)0 : (byte)1); Bytes(outb); return;
                    }
                case TypeKind.Money:
                    {
                        long m = (long)Math.Round(Convert.ToDecimal(v) * 10000m, MidpointRounding.AwayFromZero);
                        Byte(8); Int((int)(m >> 32)); UInt((uint)m); return;
                    }
                case TypeKind.SmallMoney: Byte(4); Int((int)Math.Round(Convert.ToDecimal(v) * 10000m)); return;
                case TypeKind.Float: Byte(8); Bytes(BitConverter.GetBytes(Convert.ToDouble(v))); return;
                case TypeKind.Real: Byte(4); Bytes(BitConverter.GetBytes(Convert.ToSingle(v))); return;
                case TypeKind.DateTime: case TypeKind.SmallDateTime:
                    {
                        var d = SqlType.RoundDateTime((DateTime)v); var b = new DateTime(1900, 1, 1);
                        int days = (int)(d.Date - b).TotalDays;
                        // The time is cut to whole minutes and the seconds are dropped, whereas
                        // SQL Server rounds smalldatetime to the nearest minute.
                        if (t.Kind == TypeKind.SmallDateTime) { Byte(4); UShort(days); UShort((int)d.TimeOfDay.TotalMinutes); return; }
                        uint ticks = (uint)Math.Round(d.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond);
                        Byte(8); Int(days); UInt(ticks); return;
                    }
                case TypeKind.UniqueIdentifier: Byte(16); Bytes(((Guid)v).ToByteArray()); return;
            }
            byte[] data = t.IsBinary ? (byte[])v : t.IsUnicode ? Encoding.Unicode.GetBytes((string)v) : Ansi.GetBytes((string)v);
            if (plp)
            {
                Long(data.Length);
                if (data.Length > 0) { Int(data.Length); Bytes(data); }
                Int(0);
            }
            else { if (data.Length > 8000) Array.Resize(ref data, 8000); UShort(data.Length); Bytes(data); }
        }
    }

    /// <summary>Reads TDS messages and the parts of a request.</summary>
    sealed class TdsReader
    {
        readonly byte[] d; int p;
        public TdsReader(byte[] data) { d = data; }
        public int Pos { get => p; set => p = value; }
        public bool AtEnd => p >= d.Length;
        public byte Byte() => d[p++];
        public ushort UShort() { var v = BitConverter.ToUInt16(d, p); p += 2; return v; }
        public int Int() { var v = BitConverter.ToInt32(d, p); p += 4; return v; }
        public uint UInt() { var v = BitConverter.ToUInt32(d, p); p += 4; return v; }
        public long Long() { var v = BitConverter.ToInt64(d, p); p += 8; return v; }
        public byte[] Bytes(int n) { var b = new byte[n]; Buffer.BlockCopy(d, p, b, 0, n); p += n; return b; }
        public string Unicode(int chars) { var s = Encoding.Unicode.GetString(d, p, chars * 2); p += chars * 2; return s; }
        public string BVarChar() => Unicode(Byte());
        public string UsVarChar() => Unicode(UShort());
        public string Rest() => Encoding.Unicode.GetString(d, p, d.Length - p);

        /// <summary>Reads one whole message (all its packets) from the stream; null at end of stream.</summary>
        public static (byte type, byte status, byte[] data)? ReadMessage(Stream s)
        {
            var ms = new MemoryStream(); byte type = 0, first = 0; bool firstPkt = true;
            var hdr = new byte[8];
            while (true)
            {
                if (!ReadFull(s, hdr, 8)) return null;
                int len = (hdr[2] << 8) | hdr[3];
                var body = new byte[len - 8];
                if (!ReadFull(s, body, body.Length)) return null;
                if (firstPkt) { type = hdr[0]; first = hdr[1]; firstPkt = false; }
                ms.Write(body, 0, body.Length);
                if ((hdr[1] & 1) != 0) return (type, first, ms.ToArray());
            }
        }

        static bool ReadFull(Stream s, byte[] b, int n)
        {
            int o = 0;
            while (o < n) { int r = s.Read(b, o, n - o); if (r <= 0) return false; o += r; }
            return true;
        }

        /// <summary>Skips ALL_HEADERS (TDS 7.2+).</summary>
        public void SkipAllHeaders()
        {
            int total = BitConverter.ToInt32(d, p);
            if (total >= 4 && total <= d.Length - p) p += total;
        }

        /// <summary>Reads a TYPE_INFO into a SqlType.</summary>
        public SqlType TypeInfo(out byte tds, out int maxLen)
        {
            tds = Byte(); maxLen = 0;
            switch (tds)
            {
                case 0x30: return SqlType.TinyInt;
                case 0x34: return SqlType.SmallInt;
                case 0x38: return SqlType.Int;
                case 0x7F: return SqlType.BigInt;
                case 0x32: return SqlType.Bit;
                case 0x3D: return SqlType.DateTime;
                case 0x3A: return new SqlType(TypeKind.SmallDateTime);
                case 0x3E: return SqlType.Float;
                case 0x3B: return new SqlType(TypeKind.Real);
                case 0x3C: return SqlType.Money;
                case 0x7A: return new SqlType(TypeKind.SmallMoney);
                case 0x26: maxLen = Byte(); return maxLen switch { 1 => SqlType.TinyInt, 2 => SqlType.SmallInt, 8 => SqlType.BigInt, _ => SqlType.Int };
                case 0x68: maxLen = Byte(); return SqlType.Bit;
                case 0x6A: case 0x6C: { maxLen = Byte(); byte pr = Byte(), sc = Byte(); return SqlType.Dec(pr, sc); }
                case 0x37: case 0x3F: { byte pr = Byte(), sc = Byte(); return SqlType.Dec(pr, sc); }
                case 0x6D: maxLen = Byte(); return maxLen == 4 ? new SqlType(TypeKind.Real) : SqlType.Float;
                case 0x6E: maxLen = Byte(); return maxLen == 4 ? new SqlType(TypeKind.SmallMoney) : SqlType.Money;
                case 0x6F: maxLen = Byte(); return maxLen == 4 ? new SqlType(TypeKind.SmallDateTime) : SqlType.DateTime;
                case 0x24: maxLen = Byte(); return new SqlType(TypeKind.UniqueIdentifier);
                // date, time, datetime2 and datetimeoffset parameters all come in as datetime
                // here, not as their own types as in SQL Server.
                case 0x28: return SqlType.DateTime;
                case 0x29: case 0x2A: case 0x2B: maxLen = Byte(); return SqlType.DateTime;
                case 0xA7: case 0xAF: case 0x27: case 0x2F:
                    maxLen = tds >= 0xA0 ? UShort() : Byte(); Bytes(tds >= 0xA0 ? 5 : 0);
                    return new SqlType(tds == 0xAF || tds == 0x2F ? TypeKind.Char : TypeKind.VarChar, maxLen == 0xFFFF ? -1 : maxLen);
                case 0xE7: case 0xEF:
                    maxLen = UShort(); Bytes(5);
                    return new SqlType(tds == 0xEF ? TypeKind.NChar : TypeKind.NVarChar, maxLen == 0xFFFF ? -1 : maxLen / 2);
                case 0xA5: case 0xAD: case 0x25: case 0x2D:
                    maxLen = tds >= 0xA0 ? UShort() : Byte();
                    return new SqlType(tds == 0xAD || tds == 0x2D ? TypeKind.Binary : TypeKind.VarBinary, maxLen == 0xFFFF ? -1 : maxLen);
                case 0x23: case 0x63: maxLen = Int(); Bytes(5); return new SqlType(tds == 0x23 ? TypeKind.Text : TypeKind.NText, -1);
                case 0x22: maxLen = Int(); return new SqlType(TypeKind.Image, -1);
                case 0xF1: { byte schema = Byte(); if (schema != 0) { BVarChar(); BVarChar(); UsVarChar(); } maxLen = 0xFFFF; return SqlType.NVarCharMax; }
            }
            throw new SqlError(8016, $"The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. Type 0x{tds:X2} is not supported by this server.");
        }

        byte[] Plp()
        {
            long total = Long();
            if (total == -1) return null;
            var ms = new MemoryStream();
            while (true) { int n = Int(); if (n == 0) break; ms.Write(Bytes(n), 0, n); }
            return ms.ToArray();
        }

        /// <summary>Reads a value of a TYPE_INFO read before.</summary>
        public object Value(SqlType t, byte tds, int maxLen)
        {
            switch (tds)
            {
                case 0x30: return Byte();
                case 0x34: return (short)UShort();
                case 0x38: return Int();
                case 0x7F: return Long();
                case 0x32: return Byte() != 0;
                case 0x3E: { var v = BitConverter.ToDouble(d, p); p += 8; return v; }
                case 0x3B: { var v = BitConverter.ToSingle(d, p); p += 4; return (double)v; }
                case 0x3D: return DateTimeV(8);
                case 0x3A: return DateTimeV(4);
                case 0x3C: return MoneyV(8);
                case 0x7A: return MoneyV(4);
            }
            if (tds == 0x28 || tds == 0x29 || tds == 0x2A || tds == 0x2B)
            {
                int len = Byte(); if (len == 0) return null;
                var b = Bytes(len);
                // A time value is read and then dropped, so a time parameter arrives as NULL here,
                // unlike SQL Server, which keeps it.
                if (tds == 0x29) return null;
                int scale = tds == 0x28 ? 0 : maxLen;
                int tlen = tds == 0x28 ? 0 : scale <= 2 ? 3 : scale <= 4 ? 4 : 5;
                long tv = 0; for (int i = tlen - 1; i >= 0; i--) tv = (tv << 8) | b[i];
                int days = b[tlen] | (b[tlen + 1] << 8) | (b[tlen + 2] << 16);
                long ticks = tv * (long)Math.Pow(10, 7 - scale);
                // For datetimeoffset, the trailing offset bytes are read but ignored, and the time
                // is returned without its offset, so the offset a client sent is lost, unlike SQL
                // Server.
                return new DateTime(1, 1, 1).AddDays(days).AddTicks(ticks);
            }
            if (tds == 0x23 || tds == 0x63 || tds == 0x22)
            {
                int len = Int(); if (len == -1) return null;
                var b = Bytes(len);
                return tds == 0x22 ? b : tds == 0x63 ? Encoding.Unicode.GetString(b) : TdsWriter.Ansi.GetString(b);
            }
            if (t.IsString || t.IsBinary || tds == 0xF1)
            {
                byte[] b;
                if (maxLen == 0xFFFF) b = Plp();
                else if (tds >= 0xA0) { int len = UShort(); b = len == 0xFFFF ? null : Bytes(len); }
                else { int len = Byte(); b = len == 0 ? null : Bytes(len); }
                if (b == null) return null;
                if (t.IsBinary) return b;
                return tds == 0xE7 || tds == 0xEF || tds == 0xF1 ? Encoding.Unicode.GetString(b) : TdsWriter.Ansi.GetString(b);
            }
            {
                int len = Byte(); if (len == 0) return null;
                switch (tds)
                {
                    case 0x26: return len switch { 1 => (object)Byte(), 2 => (short)UShort(), 4 => Int(), _ => Long() };
                    case 0x68: return Byte() != 0;
                    case 0x6D: { object v = len == 4 ? BitConverter.ToSingle(d, p) : BitConverter.ToDouble(d, p); p += len; return Convert.ToDouble(v); }
                    case 0x6E: return MoneyV(len);
                    case 0x6F: return DateTimeV(len);
                    case 0x24: return new Guid(Bytes(16));
                    case 0x6A: case 0x6C: case 0x37: case 0x3F:
                        {
                            bool pos = Byte() == 1; var mag = Bytes(len - 1);
                            var bi = new BigInteger(mag, isUnsigned: true, isBigEndian: false);
                            decimal dv = (decimal)bi / (decimal)Math.Pow(10, t.Scale);
                            return pos ? dv : -dv;
                        }
                }
                p += len; return null;
            }
        }

        DateTime DateTimeV(int len)
        {
            if (len == 4) { int days = UShort(); int mins = UShort(); return new DateTime(1900, 1, 1).AddDays(days).AddMinutes(mins); }
            int dd = Int(); uint ticks = UInt();
            return new DateTime(1900, 1, 1).AddDays(dd).AddTicks((long)Math.Round(ticks * (TimeSpan.TicksPerSecond / 300.0)));
        }

        decimal MoneyV(int len)
        {
            if (len == 4) return Int() / 10000m;
            long hi = Int(); uint lo = UInt();
            return ((hi << 32) | lo) / 10000m;
        }
    }
}
