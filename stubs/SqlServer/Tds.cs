// Stand-in for Microsoft SQL Server: the TDS wire format (packets, tokens, type info and values)
// as Mono's System.Data.SqlClient sends and reads it.
using System.Numerics;
using System.Text;

namespace SqlServerStandIn;

public enum K { Int, BigInt, SmallInt, TinyInt, Bit, Float, Real, Decimal, NVarChar, VarBinary, DateTime, Guid }

/// <summary>A SQL Server column/parameter type as it goes over the wire.</summary>
public sealed class SqlT
{
    public K Kind; public int Len; public byte Prec = 18, Scale;
    public SqlT(K k, int len = 0, byte p = 18, byte s = 0) { Kind = k; Len = len; Prec = p; Scale = s; }
    /// <summary>
    /// VARBINARY lengths from 4001 to 8000 count as MAX here and go out as MAX types, whereas SQL
    /// Server keeps varbinary(n) a sized type up to 8000 bytes.
    /// </summary>
    public bool IsMax => (Kind == K.NVarChar || Kind == K.VarBinary) && (Len <= 0 || Len > 4000);
    public static readonly SqlT Int = new(K.Int), BigInt = new(K.BigInt), Bit = new(K.Bit), Float = new(K.Float),
        DateTime = new(K.DateTime), Guid = new(K.Guid), NVarChar = new(K.NVarChar, 4000), NVarMax = new(K.NVarChar, -1), Bin = new(K.VarBinary, -1);

    /// <summary>The T-SQL type name as kept in SQLite's declared column type.</summary>
    public string Decl() => Kind switch
    {
        K.Decimal => $"DECIMAL({Prec},{Scale})", K.NVarChar => $"NVARCHAR({(IsMax ? -1 : Len)})", K.VarBinary => $"VARBINARY({(IsMax ? -1 : Len)})",
        K.Guid => "UNIQUEIDENTIFIER", _ => Kind.ToString().ToUpperInvariant()
    };

    /// <summary>The type of a UNION's column whose branches give a and b: the higher in SQL Server's type precedence; two
    /// decimals keep the larger integer part and scale, two strings the longer length.</summary>
    public static SqlT Merge(SqlT a, SqlT b)
    {
        if (a == null || b == null) return a ?? b;
        if (a.Kind != b.Kind) return Array.IndexOf(Precedence, a.Kind) >= Array.IndexOf(Precedence, b.Kind) ? a : b;
        if (a.Kind == K.Decimal) { var s = Math.Max(a.Scale, b.Scale); return new SqlT(K.Decimal, 0, (byte)Math.Min(38, Math.Max(a.Prec - a.Scale, b.Prec - b.Scale) + s), s); }
        return a.Kind is K.NVarChar or K.VarBinary ? new SqlT(a.Kind, a.IsMax || b.IsMax ? -1 : Math.Max(a.Len, b.Len)) : a;
    }
    static readonly K[] Precedence = { K.VarBinary, K.NVarChar, K.Guid, K.Bit, K.TinyInt, K.SmallInt, K.Int, K.BigInt, K.Decimal, K.Real, K.Float, K.DateTime };

    /// <summary>Reads a T-SQL type name such as "NVARCHAR(50)", "decimal(18, 2)" or "int"; null when unknown.</summary>
    public static SqlT Parse(string name)
    {
        if (string.IsNullOrWhiteSpace(name)) return null;
        var n = name.Trim().ToUpperInvariant().Replace("[", "").Replace("]", "");
        string args = null; int i = n.IndexOf('(');
        if (i >= 0) { args = n.Substring(i + 1).TrimEnd(')', ' '); n = n.Substring(0, i).Trim(); }
        var a = args?.Split(',').Select(x => x.Trim()).ToArray() ?? new string[0];
        int A(int j, int d) => a.Length > j && int.TryParse(a[j], out var v) ? v : (a.Length > j && a[j] == "MAX" ? -1 : d);
        switch (n)
        {
            case "INT": case "INTEGER": return new SqlT(K.Int);
            case "BIGINT": return new SqlT(K.BigInt);
            case "SMALLINT": return new SqlT(K.SmallInt);
            case "TINYINT": return new SqlT(K.TinyInt);
            case "BIT": case "BOOLEAN": return new SqlT(K.Bit);
            case "FLOAT": case "DOUBLE": case "REAL8": return new SqlT(K.Float);
            case "REAL": return new SqlT(K.Real);
            case "DECIMAL": case "NUMERIC": case "DEC": return new SqlT(K.Decimal, 0, (byte)A(0, 18), (byte)A(1, 0));
            // MONEY and SMALLMONEY become plain decimals of the same range, so they reach the
            // client as DECIMAL(19,4) and DECIMAL(10,4) rather than as SQL Server's money types.
            case "MONEY": return new SqlT(K.Decimal, 0, 19, 4);
            case "SMALLMONEY": return new SqlT(K.Decimal, 0, 10, 4);
            case "NVARCHAR": case "VARCHAR": case "NCHAR": case "CHAR": case "SYSNAME": case "XML":
                // VARCHAR, CHAR and XML are all kept as Unicode NVARCHAR, and a bare VARCHAR or
                // NVARCHAR gets length 30 and a bare CHAR or NCHAR length 1 in every context,
                // whereas SQL Server uses 1 in declarations and 30 only in CAST and CONVERT.
                return new SqlT(K.NVarChar, n == "SYSNAME" ? 128 : n == "XML" ? -1 : A(0, a.Length == 0 && n.EndsWith("CHAR") && !n.Contains("VAR") ? 1 : 30));
            case "TEXT": case "NTEXT": return new SqlT(K.NVarChar, -1);
            // TIMESTAMP and ROWVERSION become plain 8-byte binary columns with no value generated
            // on insert or update, unlike SQL Server.
            case "VARBINARY": case "BINARY": case "TIMESTAMP": case "ROWVERSION": return new SqlT(K.VarBinary, n.EndsWith("VERSION") || n == "TIMESTAMP" ? 8 : A(0, 30));
            case "IMAGE": case "BLOB": return new SqlT(K.VarBinary, -1);
            // Every date and time type maps to DATETIME and is sent with DATETIME's wire type,
            // range and precision, whereas SQL Server keeps DATE, TIME, DATETIME2 and
            // DATETIMEOFFSET as separate types.
            case "DATETIME": case "DATE": case "DATETIME2": case "SMALLDATETIME": case "TIME": case "DATETIMEOFFSET": return new SqlT(K.DateTime);
            case "UNIQUEIDENTIFIER": return new SqlT(K.Guid);
            default: return null;
        }
    }
}

/// <summary>Builds a response message of TDS tokens.</summary>
public sealed class TdsWriter
{
    readonly MemoryStream ms = new();
    public readonly BinaryWriter W;
    public static readonly byte[] Collation = { 0x1F, 0x04, 0xD0, 0x00, 0x00 }; // Turkish_CI_AS
    public TdsWriter() { W = new BinaryWriter(ms, Encoding.Unicode); }
    public byte[] ToArray() => ms.ToArray();
    public int Length => (int)ms.Length;
    public void Clear() => ms.SetLength(0);

    public void BVarChar(string s) { s ??= ""; W.Write((byte)s.Length); W.Write(Encoding.Unicode.GetBytes(s)); }
    public void UsVarChar(string s) { s ??= ""; W.Write((ushort)s.Length); W.Write(Encoding.Unicode.GetBytes(s)); }

    public void EnvChange(byte type, string nv, string ov)
    {
        var b = Encoding.Unicode.GetBytes(nv); var o = Encoding.Unicode.GetBytes(ov);
        W.Write((byte)0xE3); W.Write((ushort)(3 + b.Length + o.Length)); W.Write(type);
        W.Write((byte)nv.Length); W.Write(b); W.Write((byte)ov.Length); W.Write(o);
    }
    public void EnvChangeBytes(byte type, byte[] nv, byte[] ov)
    {
        W.Write((byte)0xE3); W.Write((ushort)(3 + nv.Length + ov.Length)); W.Write(type);
        W.Write((byte)nv.Length); W.Write(nv); W.Write((byte)ov.Length); W.Write(ov);
    }
    public void LoginAck()
    {
        const string prog = "Microsoft SQL Server";
        W.Write((byte)0xAD); W.Write((ushort)(1 + 4 + 1 + prog.Length * 2 + 4));
        W.Write((byte)1); W.Write(new byte[] { 0x74, 0, 0, 4 }); BVarChar(prog); W.Write(new byte[] { 16, 0, 0x10, 0x00 });
    }
    public void Done(ushort status, long count, byte token = 0xFD, ushort cmd = 0xC1)
    {
        W.Write(token); W.Write(status); W.Write(cmd); W.Write(count);
    }
    public void Error(int number, string msg, byte cls = 16, string proc = "", int line = 1, bool info = false)
    {
        msg ??= ""; if (msg.Length > 4000) msg = msg.Substring(0, 4000);
        int len = 4 + 1 + 1 + 2 + msg.Length * 2 + 1 + 2 * Environment.MachineName.Length + 1 + proc.Length * 2 + 4;
        W.Write(info ? (byte)0xAB : (byte)0xAA); W.Write((ushort)len); W.Write(number); W.Write((byte)1); W.Write(cls);
        UsVarChar(msg); BVarChar(Environment.MachineName); BVarChar(proc); W.Write(line);
    }
    public void ReturnStatus(int v) { W.Write((byte)0x79); W.Write(v); }

    public void TypeInfo(SqlT t)
    {
        switch (t.Kind)
        {
            case K.Int: W.Write((byte)0x26); W.Write((byte)4); break;
            case K.BigInt: W.Write((byte)0x26); W.Write((byte)8); break;
            case K.SmallInt: W.Write((byte)0x26); W.Write((byte)2); break;
            case K.TinyInt: W.Write((byte)0x26); W.Write((byte)1); break;
            case K.Bit: W.Write((byte)0x68); W.Write((byte)1); break;
            case K.Float: W.Write((byte)0x6D); W.Write((byte)8); break;
            case K.Real: W.Write((byte)0x6D); W.Write((byte)4); break;
            case K.Decimal: W.Write((byte)0x6A); W.Write((byte)17); W.Write(t.Prec == 0 ? (byte)38 : t.Prec); W.Write(t.Scale); break;
            case K.NVarChar: W.Write((byte)0xE7); W.Write(t.IsMax ? (ushort)0xFFFF : (ushort)(t.Len * 2)); W.Write(Collation); break;
            case K.VarBinary: W.Write((byte)0xA5); W.Write(t.IsMax ? (ushort)0xFFFF : (ushort)t.Len); break;
            case K.DateTime: W.Write((byte)0x6F); W.Write((byte)8); break;
            case K.Guid: W.Write((byte)0x24); W.Write((byte)16); break;
        }
    }

    public void ColMetadata(IList<(string name, SqlT type)> cols)
    {
        W.Write((byte)0x81); W.Write((ushort)cols.Count);
        foreach (var c in cols) { W.Write(0); W.Write((ushort)0x09); TypeInfo(c.type); BVarChar(c.name); }
    }

    public void Value(SqlT t, object v)
    {
        if (v is DBNull) v = null;
        // A value that cannot be converted to the column's type is sent as NULL, whereas SQL
        // Server stops the statement with a conversion error.
        try { v = v == null ? null : Values.To(t, v); } catch { v = null; }
        switch (t.Kind)
        {
            case K.Int: if (v == null) W.Write((byte)0); else { W.Write((byte)4); W.Write((int)v); } break;
            case K.BigInt: if (v == null) W.Write((byte)0); else { W.Write((byte)8); W.Write((long)v); } break;
            case K.SmallInt: if (v == null) W.Write((byte)0); else { W.Write((byte)2); W.Write((short)v); } break;
            case K.TinyInt: if (v == null) W.Write((byte)0); else { W.Write((byte)1); W.Write((byte)v); } break;
            case K.Bit: if (v == null) W.Write((byte)0); else { W.Write((byte)1); W.Write((bool)v ? (byte)1 : (byte)0); } break;
            case K.Float: if (v == null) W.Write((byte)0); else { W.Write((byte)8); W.Write((double)v); } break;
            case K.Real: if (v == null) W.Write((byte)0); else { W.Write((byte)4); W.Write((float)(double)v); } break;
            case K.Guid: if (v == null) W.Write((byte)0); else { W.Write((byte)16); W.Write(((Guid)v).ToByteArray()); } break;
            case K.Decimal:
                if (v == null) { W.Write((byte)0); break; }
                var d = Math.Round((decimal)v, t.Scale, MidpointRounding.AwayFromZero);
                var m = BigInteger.Abs(new BigInteger(d * Pow10(t.Scale)));
                var mb = new byte[16]; var raw = m.ToByteArray(); Array.Copy(raw, mb, Math.Min(16, raw.Length));
                W.Write((byte)17); W.Write(d < 0 ? (byte)0 : (byte)1); W.Write(mb); break;
            case K.DateTime:
                if (v == null) { W.Write((byte)0); break; }
                // Dates before 1753 are sent as 1 January 1753, whereas SQL Server rejects them as
                // out of range for DATETIME.
                var dt = (DateTime)v; if (dt.Year < 1753) dt = new DateTime(1753, 1, 1);
                int days = (dt.Date - new DateTime(1900, 1, 1)).Days;
                long ticks = (long)Math.Round(dt.TimeOfDay.Ticks / 10000.0 * 0.3);
                if (ticks >= 25920000) ticks = 25919999;
                W.Write((byte)8); W.Write(days); W.Write((uint)ticks); break;
            case K.NVarChar:
            case K.VarBinary:
                byte[] b = v == null ? null : v is byte[] bb ? bb : Encoding.Unicode.GetBytes((string)v);
                if (t.IsMax)
                {
                    if (b == null) { W.Write(ulong.MaxValue); break; }
                    W.Write((ulong)b.Length); if (b.Length > 0) { W.Write(b.Length); W.Write(b); } W.Write(0);
                }
                else if (b == null) W.Write((ushort)0xFFFF);
                else { if (b.Length > t.Len * (t.Kind == K.NVarChar ? 2 : 1)) b = b.Take(t.Len * (t.Kind == K.NVarChar ? 2 : 1)).ToArray(); W.Write((ushort)b.Length); W.Write(b); }
                break;
        }
    }
    static decimal Pow10(int n) { decimal r = 1; for (int i = 0; i < n; i++) r *= 10; return r; }
}

/// <summary>Reads request payloads: LOGIN7 fields, ALL_HEADERS, RPC parameters.</summary>
public sealed class TdsReader
{
    public readonly byte[] B; public int P;
    public TdsReader(byte[] b, int p = 0) { B = b; P = p; }
    public bool Eof => P >= B.Length;
    public byte U8() => B[P++];
    public ushort U16() { var v = BitConverter.ToUInt16(B, P); P += 2; return v; }
    public int I32() { var v = BitConverter.ToInt32(B, P); P += 4; return v; }
    public uint U32() { var v = BitConverter.ToUInt32(B, P); P += 4; return v; }
    public long I64() { var v = BitConverter.ToInt64(B, P); P += 8; return v; }
    public byte[] Bytes(int n) { var r = new byte[n]; Array.Copy(B, P, r, 0, n); P += n; return r; }
    public string Str(int chars) { var s = Encoding.Unicode.GetString(B, P, chars * 2); P += chars * 2; return s; }
    public string BVarChar() => Str(U8());
    public string UsVarChar() => Str(U16());
    public void SkipAllHeaders() { if (P + 4 <= B.Length) { int len = BitConverter.ToInt32(B, P); if (len >= 4 && P + len <= B.Length) P += len; } }

    static Encoding CodePage(byte[] coll)
    {
        int lcid = coll == null ? 0x41F : (coll[0] | coll[1] << 8 | (coll[2] & 0x0F) << 16);
        try { return Encoding.GetEncoding(new System.Globalization.CultureInfo(lcid).TextInfo.ANSICodePage); } catch { return Encoding.Latin1; }
    }

    byte[] Plp()
    {
        ulong total = (ulong)I64(); if (total == ulong.MaxValue) return null;
        var ms = new MemoryStream();
        for (int n; (n = I32()) != 0;) ms.Write(Bytes(n));
        return ms.ToArray();
    }

    public sealed class TI { public byte T; public int Max; public byte P, S; public byte[] Coll; }

    /// <summary>Reads a TYPE_INFO (parameter or bulk-load column).</summary>
    public TI TypeInfo()
    {
        var t = new TI { T = U8() };
        switch (t.T)
        {
            case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24: t.Max = U8(); break;
            case 0x6A: case 0x6C: t.Max = U8(); t.P = U8(); t.S = U8(); break;
            case 0x29: case 0x2A: case 0x2B: t.S = U8(); break;
            case 0xE7: case 0xEF: case 0xA7: case 0xAF: t.Max = U16(); t.Coll = Bytes(5); break;
            case 0xA5: case 0xAD: t.Max = U16(); break;
            case 0x63: case 0x23: t.Max = I32(); t.Coll = Bytes(5); break;
            case 0x22: t.Max = I32(); break;
        }
        return t;
    }

    /// <summary>
    /// TDS types not in this table throw NotSupportedException, whereas SQL Server accepts the
    /// protocol's other types as well.
    /// </summary>
    public static SqlT TypeOf(TI t) => t.T switch
    {
        0x30 => new SqlT(K.TinyInt), 0x34 => new SqlT(K.SmallInt), 0x38 or 0x1F => SqlT.Int, 0x7F => SqlT.BigInt, 0x32 or 0x68 => SqlT.Bit,
        0x3E => SqlT.Float, 0x3B => new SqlT(K.Real), 0x3D or 0x3A or 0x6F or 0x28 or 0x29 or 0x2A or 0x2B => SqlT.DateTime,
        0x3C or 0x6E => new SqlT(K.Decimal, 0, 19, 4), 0x7A => new SqlT(K.Decimal, 0, 10, 4), 0x24 => SqlT.Guid,
        0x26 => t.Max == 8 ? SqlT.BigInt : t.Max == 2 ? new SqlT(K.SmallInt) : t.Max == 1 ? new SqlT(K.TinyInt) : SqlT.Int,
        0x6D => t.Max == 4 ? new SqlT(K.Real) : SqlT.Float, 0x6A or 0x6C => new SqlT(K.Decimal, 0, t.P, t.S),
        0xE7 or 0xEF => new SqlT(K.NVarChar, t.Max == 0xFFFF ? -1 : t.Max / 2), 0xA7 or 0xAF => new SqlT(K.NVarChar, t.Max == 0xFFFF ? -1 : t.Max),
        0xA5 or 0xAD or 0x22 => new SqlT(K.VarBinary, t.Max == 0xFFFF ? -1 : t.Max), 0x63 or 0x23 => SqlT.NVarMax,
        _ => throw new NotSupportedException($"TDS type 0x{t.T:X2} is not supported by the stand-in")
    };

    /// <summary>Reads TYPE_INFO and then the value of one RPC parameter.</summary>
    public (SqlT type, object value) TypedValue() { var t = TypeInfo(); return (TypeOf(t), Value(t)); }

    public object Value(TI ti)
    {
        switch (ti.T)
        {
            case 0x1F: return null;
            case 0x30: return (long)U8();
            case 0x34: return (long)(short)U16();
            case 0x38: return (long)I32();
            case 0x7F: return I64();
            case 0x32: return (long)U8();
            case 0x3E: return BitConverter.Int64BitsToDouble(I64());
            case 0x3B: return (double)BitConverter.Int32BitsToSingle(I32());
            case 0x3D: return DateTimeVal(8);
            case 0x3A: return DateTimeVal(4);
            case 0x3C: return Money(8);
            case 0x7A: return Money(4);
            case 0x26: { int l = U8(); if (l == 0) return null; return l == 1 ? U8() : l == 2 ? (short)U16() : l == 4 ? I32() : I64(); }
            case 0x68: { int l = U8(); return l == 0 ? null : (object)(long)U8(); }
            case 0x6D: { int l = U8(); if (l == 0) return null; return l == 4 ? (double)BitConverter.Int32BitsToSingle(I32()) : BitConverter.Int64BitsToDouble(I64()); }
            case 0x6E: { int l = U8(); return l == 0 ? null : (object)Money(l); }
            case 0x6F: { int l = U8(); return l == 0 ? null : (object)DateTimeVal(l); }
            case 0x24: { int l = U8(); return l == 0 ? null : (object)new Guid(Bytes(16)); }
            case 0x6A: case 0x6C:
                {
                    int l = U8(); if (l == 0) return null;
                    byte sign = U8(); var mag = new BigInteger(Bytes(l - 1).Concat(new byte[] { 0 }).ToArray());
                    decimal d = (decimal)mag; for (int i = 0; i < ti.S; i++) d /= 10;
                    return sign == 0 ? -d : d;
                }
            case 0x28: { int l = U8(); if (l == 0) return null; var dd = new DateTime(1, 1, 1).AddDays(B[P] | B[P + 1] << 8 | B[P + 2] << 16); P += l; return dd; }
            case 0x29: case 0x2A: case 0x2B:
                {
                    int l = U8(); if (l == 0) return null;
                    int tl = ti.T == 0x29 ? l : ti.T == 0x2A ? l - 3 : l - 5;
                    long time = 0; for (int i = 0; i < tl; i++) time |= (long)B[P + i] << (8 * i);
                    for (int i = ti.S; i < 7; i++) time *= 10;
                    var dt = new DateTime(1, 1, 1);
                    if (ti.T != 0x29) dt = dt.AddDays(B[P + tl] | B[P + tl + 1] << 8 | B[P + tl + 2] << 16);
                    if (ti.T == 0x2B) dt = dt.AddMinutes(BitConverter.ToInt16(B, P + tl + 3));
                    P += l; return dt.AddTicks(time);
                }
            case 0xE7: case 0xEF: case 0xA7: case 0xAF:
                {
                    bool uni = ti.T == 0xE7 || ti.T == 0xEF;
                    byte[] b; if (ti.Max == 0xFFFF) b = Plp(); else { int l = U16(); b = l == 0xFFFF ? null : Bytes(l); }
                    return b == null ? null : uni ? Encoding.Unicode.GetString(b) : CodePage(ti.Coll).GetString(b);
                }
            case 0xA5: case 0xAD:
                if (ti.Max == 0xFFFF) return Plp(); else { int l = U16(); return l == 0xFFFF ? null : Bytes(l); }
            case 0x63: case 0x23: case 0x22:
                {
                    int l = I32(); var b = l == -1 ? null : Bytes(l);
                    if (ti.T == 0x22 || b == null) return b;
                    return ti.T == 0x63 ? Encoding.Unicode.GetString(b) : CodePage(ti.Coll).GetString(b);
                }
        }
        throw new NotSupportedException($"TDS type 0x{ti.T:X2} is not supported by the stand-in");
    }
    decimal Money(int l) { if (l == 4) return I32() / 10000m; long hi = I32(); long lo = U32(); return ((hi << 32) | lo) / 10000m; }
    DateTime DateTimeVal(int l)
    {
        if (l == 4) { int d = U16(); int m = U16(); return new DateTime(1900, 1, 1).AddDays(d).AddMinutes(m); }
        int days = I32(); uint t = U32(); return new DateTime(1900, 1, 1).AddDays(days).AddTicks((long)Math.Round(t * 10000000.0 / 300));
    }
}

static class Ext { public static T Also<T>(this T v, Action<T> a) { a(v); return v; } }
