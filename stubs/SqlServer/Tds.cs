// SQL Server stand-in (not the real server): the TDS side. Pre-login (no encryption), LOGIN7, SQL batch, RPC
// (sp_executesql and stored procedures by name), transaction-manager requests and attention, answered with the
// tokens System.Data.SqlClient reads: LOGINACK, ENVCHANGE, COLMETADATA, TABNAME/COLINFO, ROW, RETURNSTATUS,
// RETURNVALUE, ERROR and DONE/DONEPROC/DONEINPROC. Each client connection runs its batches through a Session.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Numerics;
using System.Text;
using System.Threading;

namespace SqlServerStandIn
{
    /// <summary>Kinds of column and parameter values the stand-in sends and receives.</summary>
    enum Kind { Bit, TinyInt, SmallInt, Int, BigInt, Decimal, Money, Float, Real, DateTime, SmallDateTime, Date, Time, DateTime2, NVarChar, VarChar, VarBinary, Guid, Null }

    /// <summary>A column or parameter type: kind, length (characters or bytes, -1 for max), precision and scale.</summary>
    sealed class ColType
    {
        public Kind Kind;
        public int Size;
        public byte Precision, Scale;
        public string Name;
        public bool Nullable = true, Identity, Key, Updatable;
        public string BaseTable, BaseColumn;
        public bool IsString => Kind == Kind.NVarChar || Kind == Kind.VarChar;
    }

    /// <summary>Builds one TDS response: tokens in a buffer, DONE tokens held back until it is known whether more follow.</summary>
    sealed class Response
    {
        public const ushort DoneMore = 0x01, DoneError = 0x02, DoneCount = 0x10, DoneAttn = 0x20;
        public const byte TokDone = 0xFD, TokDoneProc = 0xFE, TokDoneInProc = 0xFF;
        readonly MemoryStream ms = new MemoryStream();
        byte pendTok; ushort pendStatus, pendCmd; long pendRows; bool pending;
        public bool HasError;
        public int ProcDepth;          // > 0 while a procedure body runs: its statements end with DONEINPROC
        public List<string> Errors = new List<string>();

        public void Flush(bool more)
        {
            if (!pending) return;
            pending = false;
            B(pendTok); U16((ushort)(pendStatus | (more ? DoneMore : 0))); U16(pendCmd); I64(pendRows);
        }
        public void Token(byte t) { Flush(true); B(t); }
        public void Done(ushort status, ushort curCmd, long rows, byte tok = 0)
        {
            Flush(true);
            pending = true; pendTok = tok != 0 ? tok : (ProcDepth > 0 ? TokDoneInProc : TokDone);
            pendStatus = status; pendCmd = curCmd; pendRows = rows;
        }
        public byte[] Finish(byte finalTok)
        {
            if (!pending) Done(HasError ? DoneError : (ushort)0, 0, 0, finalTok);
            else if (finalTok == TokDoneProc) { Flush(true); Done(HasError ? DoneError : (ushort)0, 0, 0, finalTok); }
            Flush(false);
            return ms.ToArray();
        }

        public void B(byte b) => ms.WriteByte(b);
        public void Raw(byte[] b) => ms.Write(b, 0, b.Length);
        public void U16(int v) { B((byte)v); B((byte)(v >> 8)); }
        public void I32(int v) { U16(v & 0xFFFF); U16((v >> 16) & 0xFFFF); }
        public void I64(long v) { I32((int)v); I32((int)(v >> 32)); }
        public void BVarChar(string s) { s ??= ""; B((byte)s.Length); Raw(Encoding.Unicode.GetBytes(s)); }
        public void UsVarChar(string s) { s ??= ""; U16(s.Length); Raw(Encoding.Unicode.GetBytes(s)); }
        public int Position => (int)ms.Length;
        public void PatchU16(int pos, int v) { var buf = ms.GetBuffer(); buf[pos] = (byte)v; buf[pos + 1] = (byte)(v >> 8); }

        /// <summary>A token whose body starts with its own ushort length.</summary>
        public void Sized(byte tok, Action body) { Token(tok); int p = Position; U16(0); body(); PatchU16(p, Position - p - 2); }

        public void EnvChange(byte type, string newV, string oldV) => Sized(0xE3, () => { B(type); BVarChar(newV); BVarChar(oldV); });
        public void EnvChangeBytes(byte type, byte[] newV, byte[] oldV) => Sized(0xE3, () =>
        {
            B(type); B((byte)newV.Length); Raw(newV); B((byte)oldV.Length); Raw(oldV);
        });

        /// <summary>An ERROR (class 11 and above) or INFO token; errors make SqlClient throw SqlException.</summary>
        public void Message(int number, byte cls, string text, string proc = "", int line = 1)
        {
            if (cls > 10) { HasError = true; Errors.Add(text); }
            Sized(cls > 10 ? (byte)0xAA : (byte)0xAB, () =>
            {
                I32(number); B(1); B(cls); UsVarChar(text); BVarChar(Program.ServerName); BVarChar(proc); I32(line);
            });
        }

        /// <summary>
        /// Every string column gets this one fixed collation, whatever database the session opened,
        /// whereas SQL Server reports each column's own collation.
        /// </summary>
        static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };

        public void TypeInfo(ColType c)
        {
            switch (c.Kind)
            {
                case Kind.Bit: B(0x68); B(1); break;
                case Kind.TinyInt: B(0x26); B(1); break;
                case Kind.SmallInt: B(0x26); B(2); break;
                case Kind.Int: case Kind.Null: B(0x26); B(4); break;
                case Kind.BigInt: B(0x26); B(8); break;
                case Kind.Decimal: B(0x6A); B(17); B(c.Precision); B(c.Scale); break;
                case Kind.Money: B(0x6E); B(8); break;
                case Kind.Float: B(0x6D); B(8); break;
                case Kind.Real: B(0x6D); B(4); break;
                case Kind.DateTime: B(0x6F); B(8); break;
                case Kind.SmallDateTime: B(0x6F); B(4); break;
                case Kind.Date: B(0x28); break;
                case Kind.Time: B(0x29); B(7); break;
                case Kind.DateTime2: B(0x2A); B(7); break;
                case Kind.Guid: B(0x24); B(16); break;
                case Kind.NVarChar: case Kind.VarChar:
                    B(0xE7); U16(c.Size < 0 || c.Size > 4000 ? 0xFFFF : Math.Max(1, c.Size) * 2); Raw(Collation); break;
                case Kind.VarBinary:
                    B(0xA5); U16(c.Size < 0 || c.Size > 8000 ? 0xFFFF : Math.Max(1, c.Size)); break;
            }
        }

        static bool IsPlp(ColType c) => (c.Kind == Kind.NVarChar || c.Kind == Kind.VarChar) && (c.Size < 0 || c.Size > 4000)
                                        || c.Kind == Kind.VarBinary && (c.Size < 0 || c.Size > 8000);
        static readonly DateTime Base1900 = new DateTime(1900, 1, 1);

        public void Value(ColType c, object v)
        {
            bool plp = IsPlp(c);
            if (v == null || v is DBNull)
            {
                if (plp) I64(-1);
                else if (c.Kind == Kind.NVarChar || c.Kind == Kind.VarChar || c.Kind == Kind.VarBinary) U16(0xFFFF);
                else B(0);
                return;
            }
            var inv = System.Globalization.CultureInfo.InvariantCulture;
            switch (c.Kind)
            {
                case Kind.Bit: B(1); B((byte)(Convert.ToBoolean(v is string text ? (object)(text != "0") : v, inv) ? 1 : 0)); break;
                case Kind.TinyInt: B(1); B(Convert.ToByte(v, inv)); break;
                case Kind.SmallInt: B(2); U16(Convert.ToInt16(v, inv)); break;
                case Kind.Int: case Kind.Null: B(4); I32(v is bool intFlag ? (intFlag ? 1 : 0) : Convert.ToInt32(v, inv)); break;
                case Kind.BigInt: B(8); I64(v is ulong ul ? unchecked((long)ul) : v is bool bigIntFlag ? (bigIntFlag ? 1 : 0) : Convert.ToInt64(v, inv)); break;
                case Kind.Decimal:
                {
                    var d = Convert.ToDecimal(v, inv);
                    int[] bits = decimal.GetBits(d);
                    var mant = new BigInteger((uint)bits[0]) | new BigInteger((uint)bits[1]) << 32 | new BigInteger((uint)bits[2]) << 64;
                    int sc = (bits[3] >> 16) & 0xFF;
                    if (c.Scale > sc) mant *= BigInteger.Pow(10, c.Scale - sc);
                    else if (c.Scale < sc) mant = BigInteger.Divide(mant + BigInteger.Pow(10, sc - c.Scale) / 2, BigInteger.Pow(10, sc - c.Scale));
                    B(17); B((byte)(d < 0 ? 0 : 1));
                    var mb = mant.ToByteArray();
                    for (int i = 0; i < 16; i++) B(i < mb.Length ? mb[i] : (byte)0);
                    break;
                }
                case Kind.Money:
                {
                    long m = (long)decimal.Round(Convert.ToDecimal(v, inv) * 10000m);
                    B(8); I32((int)(m >> 32)); I32((int)m); break;
                }
                case Kind.Float: B(8); Raw(BitConverter.GetBytes(Convert.ToDouble(v, inv))); break;
                case Kind.Real: B(4); Raw(BitConverter.GetBytes(Convert.ToSingle(v, inv))); break;
                case Kind.DateTime: case Kind.SmallDateTime:
                {
                    var dt = ToDateTime(v);
                    int days = (int)(dt.Date - Base1900).TotalDays;
                    long ticks = (long)Math.Round(dt.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond);
                    if (ticks >= 25920000) { days++; ticks = 0; }
                    B(8); I32(days); I32((int)ticks); break;
                }
                case Kind.Date:
                {
                    int days = (int)(ToDateTime(v).Date - DateTime.MinValue).TotalDays;
                    B(3); B((byte)days); B((byte)(days >> 8)); B((byte)(days >> 16)); break;
                }
                case Kind.Time:
                {
                    long t = v is TimeSpan ts ? ts.Ticks : ToDateTime(v).TimeOfDay.Ticks;
                    B(5); for (int i = 0; i < 5; i++) B((byte)(t >> (8 * i))); break;
                }
                case Kind.DateTime2:
                {
                    var dt = ToDateTime(v); long t = dt.TimeOfDay.Ticks; int days = (int)(dt.Date - DateTime.MinValue).TotalDays;
                    B(8); for (int i = 0; i < 5; i++) B((byte)(t >> (8 * i)));
                    B((byte)days); B((byte)(days >> 8)); B((byte)(days >> 16)); break;
                }
                case Kind.Guid: B(16); Raw(v is Guid g ? g.ToByteArray() : Guid.Parse(v.ToString()).ToByteArray()); break;
                case Kind.NVarChar: case Kind.VarChar:
                {
                    string s = v is DateTime dts ? dts.ToString("yyyy-MM-dd HH:mm:ss.fff", inv) : v is byte[] bs ? Encoding.UTF8.GetString(bs)
                             : v is bool bb ? (bb ? "1" : "0") : Convert.ToString(v, inv);
                    byte[] data = Encoding.Unicode.GetBytes(s);
                    if (plp) Plp(data); else { U16(data.Length); Raw(data); }
                    break;
                }
                case Kind.VarBinary:
                {
                    byte[] data = v as byte[] ?? Encoding.UTF8.GetBytes(Convert.ToString(v, inv));
                    if (plp) Plp(data); else { U16(data.Length); Raw(data); }
                    break;
                }
            }
        }

        void Plp(byte[] data)
        {
            I64(data.Length);
            if (data.Length > 0) { I32(data.Length); Raw(data); }
            I32(0);
        }

        static DateTime ToDateTime(object v) => v switch
        {
            DateTime d => d,
            DateTimeOffset o => o.DateTime,
            DateOnly d => d.ToDateTime(TimeOnly.MinValue),
            _ => Convert.ToDateTime(v, System.Globalization.CultureInfo.InvariantCulture)
        };

        public void ColMetadata(List<ColType> cols, bool browse)
        {
            Token(0x81); U16(cols.Count);
            foreach (var c in cols)
            {
                I32(0);
                // always nullable: SqlClient reads NOT NULL columns as fixed-length types
                int flags = 0x01 | (c.Updatable ? 0x08 : 0) | (c.Identity ? 0x10 : 0) | (browse && c.Key ? 0x4000 : 0);
                U16(flags);
                TypeInfo(c);
                BVarChar(c.Name);
            }
            if (!browse) return;
            // Browse mode (CommandBehavior.KeyInfo): base table names and which columns are keys.
            var tables = new List<string>();
            foreach (var c in cols) if (c.BaseTable != null && !tables.Contains(c.BaseTable)) tables.Add(c.BaseTable);
            Sized(0xA4, () => { foreach (var t in tables) { B(1); UsVarChar(t); } });
            Sized(0xA5, () =>
            {
                for (int i = 0; i < cols.Count; i++)
                {
                    var c = cols[i];
                    bool diff = c.BaseColumn != null && !string.Equals(c.BaseColumn, c.Name, StringComparison.Ordinal);
                    B((byte)(i + 1)); B((byte)(c.BaseTable == null ? 0 : tables.IndexOf(c.BaseTable) + 1));
                    B((byte)((c.BaseTable == null ? 0x04 : 0) | (c.Key ? 0x08 : 0) | (diff ? 0x20 : 0)));
                    if (diff) BVarChar(c.BaseColumn);
                }
            });
        }

        public void Row(List<ColType> cols, object[] values)
        {
            Token(0xD1);
            for (int i = 0; i < cols.Count; i++) Value(cols[i], values[i]);
        }

        public void ReturnStatus(int v) { Token(0x79); I32(v); }

        public void ReturnValue(int ordinal, string name, ColType c, object v)
        {
            Token(0xAC); U16(ordinal); BVarChar(name); B(0x01); I32(0); U16(0x01);
            TypeInfo(c); Value(c, v);
        }
    }

    /// <summary>Reads what the client sends: typed values of RPC parameters.</summary>
    sealed class TdsReader
    {
        readonly byte[] buf; public int Pos;
        public TdsReader(byte[] b, int pos = 0) { buf = b; Pos = pos; }
        public bool Eof => Pos >= buf.Length;
        public byte B() => buf[Pos++];
        public ushort U16() { ushort v = (ushort)(buf[Pos] | buf[Pos + 1] << 8); Pos += 2; return v; }
        public int I32() { int v = BitConverter.ToInt32(buf, Pos); Pos += 4; return v; }
        public long I64() { long v = BitConverter.ToInt64(buf, Pos); Pos += 8; return v; }
        public byte[] Bytes(int n) { var r = new byte[n]; Array.Copy(buf, Pos, r, 0, n); Pos += n; return r; }
        public string Unicode(int chars) { var s = Encoding.Unicode.GetString(buf, Pos, chars * 2); Pos += chars * 2; return s; }
        public string BVarChar() => Unicode(B());

        /// <summary>TYPE_INFO of a parameter; ptype is the raw TDS type byte.</summary>
        public ColType TypeInfo(out byte ptype)
        {
            byte t = ptype = B();
            var c = new ColType();
            switch (t)
            {
                case 0x1F: c.Kind = Kind.Null; break;
                case 0x30: c.Kind = Kind.TinyInt; break;
                case 0x32: c.Kind = Kind.Bit; break;
                case 0x34: c.Kind = Kind.SmallInt; break;
                case 0x38: c.Kind = Kind.Int; break;
                case 0x7F: c.Kind = Kind.BigInt; break;
                case 0x3B: c.Kind = Kind.Real; break;
                case 0x3E: c.Kind = Kind.Float; break;
                case 0x3D: c.Kind = Kind.DateTime; break;
                case 0x3A: c.Kind = Kind.SmallDateTime; break;
                case 0x3C: case 0x7A: c.Kind = Kind.Money; break;
                case 0x26: { int n = B(); c.Kind = n == 1 ? Kind.TinyInt : n == 2 ? Kind.SmallInt : n == 4 ? Kind.Int : Kind.BigInt; break; }
                case 0x68: B(); c.Kind = Kind.Bit; break;
                case 0x6D: c.Kind = B() == 4 ? Kind.Real : Kind.Float; break;
                case 0x6E: B(); c.Kind = Kind.Money; break;
                case 0x6F: c.Kind = B() == 4 ? Kind.SmallDateTime : Kind.DateTime; break;
                case 0x6A: case 0x6C: case 0x37: case 0x3F: B(); c.Kind = Kind.Decimal; c.Precision = B(); c.Scale = B(); break;
                case 0x24: B(); c.Kind = Kind.Guid; break;
                case 0x28: c.Kind = Kind.Date; break;
                case 0x29: c.Kind = Kind.Time; c.Scale = B(); break;
                case 0x2A: c.Kind = Kind.DateTime2; c.Scale = B(); break;
                // A datetimeoffset parameter is read as DateTime2: Value skips its two offset
                // bytes and returns the local date and time without the offset, while SQL Server
                // keeps the offset.
                case 0x2B: c.Kind = Kind.DateTime2; c.Scale = B(); break;
                case 0xE7: case 0xEF: { int n = U16(); Pos += 5; c.Kind = Kind.NVarChar; c.Size = n == 0xFFFF ? -1 : n / 2; break; }
                case 0xA7: case 0xAF: { int n = U16(); Pos += 5; c.Kind = Kind.VarChar; c.Size = n == 0xFFFF ? -1 : n; break; }
                case 0xA5: case 0xAD: { int n = U16(); c.Kind = Kind.VarBinary; c.Size = n == 0xFFFF ? -1 : n; break; }
                case 0x23: case 0x63: I32(); Pos += 5; c.Kind = t == 0x63 ? Kind.NVarChar : Kind.VarChar; c.Size = -1; break;
                case 0x22: I32(); c.Kind = Kind.VarBinary; c.Size = -1; break;
                // Xml parameters are read as nvarchar(max), and any schema names are skipped,
                // whereas SQL Server keeps the xml type and validates against the schema
                // collection.
                case 0xF1: { if (B() != 0) { BVarChar(); BVarChar(); Unicode(U16()); } c.Kind = Kind.NVarChar; c.Size = -1; break; }
                // Any other type byte throws; Run's catch then logs it and the connection closes,
                // whereas SQL Server accepts the full TDS type set.
                default: throw new NotSupportedException("TDS type 0x" + t.ToString("X2") + " not supported by the stand-in");
            }
            return c;
        }

        public object Value(ColType c, byte ptype)
        {
            switch (ptype)
            {
                case 0x1F: return null;
                case 0x30: return B();
                case 0x32: return B() != 0;
                case 0x34: return (short)U16();
                case 0x38: return I32();
                case 0x7F: return I64();
                case 0x3B: { var f = BitConverter.ToSingle(buf, Pos); Pos += 4; return f; }
                case 0x3E: { var f = BitConverter.ToDouble(buf, Pos); Pos += 8; return f; }
                case 0x3D: return DateTime8();
                case 0x3A: return SmallDateTime();
                case 0x3C: return Money8();
                case 0x7A: return I32() / 10000m;
                case 0x23: case 0x63: case 0x22:
                {
                    int n = I32(); if (n == -1) return null;
                    var b = Bytes(n);
                    return ptype == 0x22 ? b : ptype == 0x63 ? Encoding.Unicode.GetString(b) : (object)Encoding.Latin1.GetString(b);
                }
            }
            if (c.Size == -1 && (c.Kind == Kind.NVarChar || c.Kind == Kind.VarChar || c.Kind == Kind.VarBinary))
            {
                long total = I64();
                if (total == -1) return null;
                var ms = new MemoryStream();
                for (int n = I32(); n != 0; n = I32()) ms.Write(Bytes(n), 0, n);
                var data = ms.ToArray();
                return c.Kind == Kind.VarBinary ? data : c.Kind == Kind.NVarChar ? Encoding.Unicode.GetString(data) : (object)Encoding.Latin1.GetString(data);
            }
            if (c.Kind == Kind.NVarChar || c.Kind == Kind.VarChar || c.Kind == Kind.VarBinary)
            {
                int n = U16(); if (n == 0xFFFF) return null;
                var data = Bytes(n);
                return c.Kind == Kind.VarBinary ? data : c.Kind == Kind.NVarChar ? Encoding.Unicode.GetString(data) : (object)Encoding.Latin1.GetString(data);
            }
            int len = B();
            if (len == 0) return null;
            switch (c.Kind)
            {
                case Kind.TinyInt: return B();
                case Kind.SmallInt: return (short)U16();
                case Kind.Int: return I32();
                case Kind.BigInt: return I64();
                case Kind.Bit: return B() != 0;
                case Kind.Real: { var f = BitConverter.ToSingle(buf, Pos); Pos += 4; return f; }
                case Kind.Float: { var f = BitConverter.ToDouble(buf, Pos); Pos += 8; return f; }
                case Kind.Money: return len == 4 ? I32() / 10000m : Money8();
                case Kind.DateTime: return DateTime8();
                case Kind.SmallDateTime: return SmallDateTime();
                case Kind.Guid: return new Guid(Bytes(16));
                case Kind.Decimal:
                {
                    bool pos = B() == 1;
                    var mag = new BigInteger(Bytes(len - 1), isUnsigned: true);
                    decimal d = decimal.Round((decimal)mag / DecPow(c.Scale), c.Scale);
                    return pos ? d : -d;
                }
                case Kind.Date: { var b = Bytes(3); return DateTime.MinValue.AddDays(b[0] | b[1] << 8 | b[2] << 16); }
                case Kind.Time: { var b = Bytes(len); long t = 0; for (int i = b.Length - 1; i >= 0; i--) t = t << 8 | b[i]; return new TimeSpan(t * (long)Math.Pow(10, 7 - c.Scale)); }
                case Kind.DateTime2:
                {
                    var b = Bytes(len); int tl = len - 3 - (ptype == 0x2B ? 2 : 0); long t = 0;
                    for (int i = tl - 1; i >= 0; i--) t = t << 8 | b[i];
                    int days = b[tl] | b[tl + 1] << 8 | b[tl + 2] << 16;
                    return DateTime.MinValue.AddDays(days).AddTicks(t * (long)Math.Pow(10, 7 - c.Scale));
                }
            }
            throw new NotSupportedException("value of kind " + c.Kind);
        }

        static decimal DecPow(int n) { decimal r = 1; for (int i = 0; i < n; i++) r *= 10; return r; }
        decimal Money8() { long hi = I32(); long lo = (uint)I32(); return (hi << 32 | lo) / 10000m; }
        DateTime DateTime8() { int days = I32(); uint t = (uint)I32(); return new DateTime(1900, 1, 1).AddDays(days).AddTicks((long)(t * (TimeSpan.TicksPerSecond / 300.0))); }
        DateTime SmallDateTime() { int days = U16(); int mins = U16(); return new DateTime(1900, 1, 1).AddDays(days).AddMinutes(mins); }
    }

    /// <summary>One client connection: packets in, packets out.</summary>
    sealed class TdsConnection
    {
        readonly TcpClient client; readonly NetworkStream net;
        int packetSize = 4096;
        Session session;
        static int spidSeq = 50;
        readonly int spid = Interlocked.Increment(ref spidSeq);

        public TdsConnection(TcpClient c) { client = c; net = c.GetStream(); }

        bool ReadExact(byte[] b, int n)
        {
            int off = 0;
            while (off < n) { int r = net.Read(b, off, n - off); if (r <= 0) return false; off += r; }
            return true;
        }

        /// <summary>One whole message (all packets up to end-of-message).</summary>
        byte[] ReadMessage(out byte type, out byte firstStatus)
        {
            var ms = new MemoryStream(); type = 0; firstStatus = 0; bool first = true;
            var hdr = new byte[8];
            while (true)
            {
                if (!ReadExact(hdr, 8)) return null;
                int len = hdr[2] << 8 | hdr[3];
                var body = new byte[len - 8];
                if (!ReadExact(body, body.Length)) return null;
                if (first) { type = hdr[0]; firstStatus = hdr[1]; first = false; }
                ms.Write(body, 0, body.Length);
                if ((hdr[1] & 0x01) != 0) return ms.ToArray();
            }
        }

        void Send(byte type, byte[] payload)
        {
            int max = packetSize - 8, off = 0; byte id = 1;
            do
            {
                int n = Math.Min(max, payload.Length - off);
                var pkt = new byte[n + 8];
                pkt[0] = type; pkt[1] = (byte)(off + n >= payload.Length ? 1 : 0);
                pkt[2] = (byte)((n + 8) >> 8); pkt[3] = (byte)(n + 8);
                pkt[4] = (byte)(spid >> 8); pkt[5] = (byte)spid; pkt[6] = id++;
                Array.Copy(payload, off, pkt, 8, n);
                net.Write(pkt, 0, pkt.Length);
                off += n;
            } while (off < payload.Length);
        }

        public void Run()
        {
            try
            {
                using (client)
                {
                    while (true)
                    {
                        var msg = ReadMessage(out byte type, out byte status);
                        if (msg == null) break;
                        if ((status & 0x08) != 0 && session != null) session.Reset();
                        switch (type)
                        {
                            case 0x12: Send(0x04, PreLogin()); break;
                            case 0x10: if (!Login(msg)) return; break;
                            case 0x01: Send(0x04, session.Batch(SqlText(msg))); break;
                            case 0x03: Send(0x04, Rpc(msg)); break;
                            case 0x0E: Send(0x04, TransactionManager(msg)); break;
                            case 0x06: { var r = new Response(); r.Done(Response.DoneAttn, 0, 0); Send(0x04, r.Finish(Response.TokDone)); break; }
                            default: Program.Log("unsupported TDS message type " + type); return;
                        }
                    }
                }
            }
            catch (IOException) { }
            catch (Exception ex) { Program.Log("connection ended: " + ex); }
            finally { session?.Dispose(); }
        }

        byte[] PreLogin()
        {
            // VERSION, ENCRYPTION (0x02: not supported), INSTOPT, THREADID, MARS; then the data.
            var opts = new (byte tok, byte[] data)[]
            {
                (0, new byte[] { 12, 0, 0x0F, 0xA0, 0, 0 }), (1, new byte[] { 2 }), (2, new byte[] { 0 }),
                (3, new byte[4]), (4, new byte[] { 0 })
            };
            var ms = new MemoryStream();
            int off = opts.Length * 5 + 1;
            foreach (var o in opts) { ms.WriteByte(o.tok); ms.WriteByte((byte)(off >> 8)); ms.WriteByte((byte)off); ms.WriteByte(0); ms.WriteByte((byte)o.data.Length); off += o.data.Length; }
            ms.WriteByte(0xFF);
            foreach (var o in opts) ms.Write(o.data, 0, o.data.Length);
            return ms.ToArray();
        }

        bool Login(byte[] m)
        {
            var r = new TdsReader(m);
            int requested = BitConverter.ToInt32(m, 8);
            string Field(int at) { int ib = BitConverter.ToUInt16(m, at), cch = BitConverter.ToUInt16(m, at + 2); return Encoding.Unicode.GetString(m, ib, cch * 2); }
            // The user name is read but never checked, and no password is read at all, so any
            // login succeeds once Session opens the database; SQL Server authenticates the login
            // first.
            string user = Field(40), database = Field(68);
            var resp = new Response();
            try
            {
                session = new Session(string.IsNullOrEmpty(database) ? "master" : database);
            }
            catch (Exception ex)
            {
                resp.Message(4060, 11, $"Cannot open database \"{database}\" requested by the login. The login failed. ({ex.Message})");
                resp.Done(Response.DoneError, 0, 0);
                Send(0x04, resp.Finish(Response.TokDone));
                return false;
            }
            if (requested >= 512 && requested <= 32767) packetSize = requested;
            resp.Sized(0xAD, () =>
            {
                // LOGINACK sends fixed interface and version bytes and a fixed program name,
                // rather than the values of a running SQL Server instance.
                resp.B(1); resp.B(0x74); resp.B(0); resp.B(0); resp.B(4);
                resp.BVarChar("Microsoft SQL Server"); resp.B(12); resp.B(0); resp.B(0x0F); resp.B(0xA0);
            });
            resp.EnvChange(1, session.Database, "master");
            resp.EnvChangeBytes(7, new byte[] { 0x09, 0x04, 0xD0, 0x00, 0x34 }, new byte[0]);
            resp.EnvChange(4, packetSize.ToString(), packetSize.ToString());
            resp.Done(0, 0, 0);
            Send(0x04, resp.Finish(Response.TokDone));
            return true;
        }

        /// <summary>Skips ALL_HEADERS at the start of a batch, RPC or transaction request.</summary>
        static int SkipHeaders(byte[] m) => m.Length >= 4 ? BitConverter.ToInt32(m, 0) : 0;

        static string SqlText(byte[] m) { int h = SkipHeaders(m); return Encoding.Unicode.GetString(m, h, m.Length - h); }

        byte[] TransactionManager(byte[] m)
        {
            var r = new TdsReader(m, SkipHeaders(m));
            int req = r.U16();
            var resp = new Response();
            session.Out = resp;
            // Only begin, commit and rollback change anything; any other request (a savepoint, for
            // example) falls through to a plain DONE and reports success, whereas SQL Server
            // carries it out.
            switch (req)
            {
                case 5: session.BeginTran(); break;
                case 7: session.CommitTran(true); break;
                case 8: session.RollbackTran(); break;
            }
            resp.Done(0, 0, 0);
            session.Out = null;
            return resp.Finish(Response.TokDone);
        }

        byte[] Rpc(byte[] m)
        {
            var r = new TdsReader(m, SkipHeaders(m));
            var resp = new Response();
            while (!r.Eof)
            {
                string proc; int nameLen = r.U16();
                if (nameLen == 0xFFFF)
                {
                    int id = r.U16();
                    proc = id switch { 10 => "sp_executesql", 12 => "sp_prepare", 13 => "sp_prepexec", 15 => "sp_unprepare", _ => "sp_" + id };
                }
                else proc = r.Unicode(nameLen);
                // The RPC option flags are read and then ignored, so options such as no-metadata
                // have no effect here, unlike in SQL Server.
                r.U16();
                var pars = new List<RpcParam>();
                while (!r.Eof && r.PeekBatchEnd() == false)
                {
                    var p = new RpcParam { Name = r.BVarChar() };
                    p.Output = (r.B() & 0x01) != 0;
                    p.Type = r.TypeInfo(out byte pt);
                    p.Value = r.Value(p.Type, pt);
                    pars.Add(p);
                }
                session.Rpc(proc, pars, resp);
                if (!r.Eof) r.B();
            }
            return resp.Finish(Response.TokDoneProc);
        }
    }

    sealed class RpcParam { public string Name; public bool Output; public ColType Type; public object Value; }

    static class TdsReaderExt
    {
        /// <summary>0xFF or 0x80 separate RPCs sent in one request.</summary>
        public static bool PeekBatchEnd(this TdsReader r) { int p = r.Pos; byte b = r.B(); r.Pos = p; return b == 0xFF || b == 0x80; }
    }

    /// <summary>Accepts connections on 127.0.0.1 at the port given.</summary>
    static class Listener
    {
        public static void Serve(int port)
        {
            var l = new TcpListener(IPAddress.Loopback, port);
            l.Start();
            Program.Log($"listening on 127.0.0.1:{port}");
            while (true)
            {
                var c = l.AcceptTcpClient();
                c.NoDelay = true;
                var t = new Thread(() => new TdsConnection(c).Run()) { IsBackground = true };
                t.Start();
            }
        }
    }
}
