// stand-in for SQL Server for COVES: the TDS side — packets, pre-login, login, requests (SQL batch,
// RPC, transaction manager, attention) and the token stream of the answers.
using System.Buffers.Binary;
using System.Net.Sockets;
using System.Numerics;
using System.Text;

namespace Coves.SqlStandIn;

/// <summary>The TDS type a result column or a parameter is sent with.</summary>
public enum TdsKind { Int1, Int2, Int4, Int8, Bit, Float4, Float8, Decimal, Money, DateTime, NVarChar, NText, Guid, VarBinary }

public sealed class TdsColumn
{
    public string Name = "";
    public TdsKind Kind;
    public byte Precision = 38, Scale;
}

/// <summary>One client connection: reads TDS messages, hands requests to its Session, writes the answer.</summary>
public sealed class TdsConnection
{
    static int nextSpid = 51;
    readonly Socket socket;
    readonly NetworkStream stream;
    readonly int spid = Interlocked.Increment(ref nextSpid);
    public uint TdsVersion = 0x71000001;
    public int PacketSize = 4096;
    public bool Is72 => TdsVersion >= 0x72000000;
    Session session;
    volatile bool attention;
    readonly System.Threading.Channels.Channel<(byte type, byte status, byte[] data)> inbox =
        System.Threading.Channels.Channel.CreateUnbounded<(byte, byte, byte[])>();

    public TdsConnection(Socket s) { socket = s; stream = new NetworkStream(s, true); }
    public bool AttentionRequested => attention;

    public async Task Run()
    {
        var reader = Task.Run(ReadLoop);
        try
        {
            while (await inbox.Reader.WaitToReadAsync())
            {
                if (!inbox.Reader.TryRead(out var msg)) continue;
                try { Dispatch(msg.type, msg.status, msg.data); }
                catch (IOException) { break; }
                catch (SocketException) { break; }
                catch (Exception ex)
                {
                    Program.Log($"spid {spid}: internal error: {ex}");
                    var w = NewWriter();
                    w.Error(50000, 16, "SQL Server stand-in internal error: " + ex.Message);
                    w.Done(TdsWriter.DoneError, 0, 0);
                    Send(w);
                }
            }
        }
        finally
        {
            session?.Dispose();
            try { socket.Close(); } catch { }
        }
    }

    async Task ReadLoop()
    {
        try
        {
            var header = new byte[8];
            var buf = new MemoryStream();
            while (true)
            {
                if (!await ReadExactly(header)) break;
                int len = BinaryPrimitives.ReadUInt16BigEndian(header.AsSpan(2));
                var body = new byte[len - 8];
                if (!await ReadExactly(body)) break;
                buf.Write(body);
                if ((header[1] & 0x01) == 0) continue; // not end of message
                var data = buf.ToArray();
                buf.SetLength(0);
                if (header[0] == 6) { Program.Log($"spid {spid}: attention"); attention = true; session?.CancelRunning(); }
                await inbox.Writer.WriteAsync((header[0], header[1], data));
            }
        }
        catch { }
        session?.CancelRunning(); // the client is gone: stop what runs for it
        inbox.Writer.TryComplete();
    }

    async Task<bool> ReadExactly(byte[] b)
    {
        int off = 0;
        while (off < b.Length)
        {
            int n = await stream.ReadAsync(b.AsMemory(off));
            if (n == 0) return false;
            off += n;
        }
        return true;
    }

    TdsWriter NewWriter() => new TdsWriter(this);

    public void Send(TdsWriter w, byte type = 4)
    {
        var data = w.ToArray();
        int max = PacketSize - 8, off = 0;
        byte packetId = 1;
        do
        {
            int n = Math.Min(max, data.Length - off);
            var p = new byte[n + 8];
            p[0] = type;
            p[1] = (byte)(off + n >= data.Length ? 1 : 0);
            BinaryPrimitives.WriteUInt16BigEndian(p.AsSpan(2), (ushort)(n + 8));
            BinaryPrimitives.WriteUInt16BigEndian(p.AsSpan(4), (ushort)spid);
            p[6] = packetId++;
            Buffer.BlockCopy(data, off, p, 8, n);
            stream.Write(p);
            off += n;
        } while (off < data.Length);
        stream.Flush();
    }

    void Dispatch(byte type, byte status, byte[] data)
    {
        switch (type)
        {
            case 18: PreLogin(data); return;
            case 16: Login(data); return;
            case 6: // attention: acknowledge (any running request has already stopped)
                attention = false;
                var a = NewWriter(); a.Done(TdsWriter.DoneAttn, 0, 0); Send(a);
                return;
        }
        if (session == null) { socket.Close(); return; }
        if ((status & 0x08) != 0) session.ResetConnection();
        var w = NewWriter();
        session.Writer = w;
        int pos = 0;
        if (Is72 && (type == 1 || type == 3 || type == 14)) pos = (int)BinaryPrimitives.ReadUInt32LittleEndian(data); // ALL_HEADERS
        switch (type)
        {
            case 1:
                session.ExecuteBatch(Encoding.Unicode.GetString(data, pos, data.Length - pos));
                break;
            case 3: Rpc(data, pos); break;
            case 14: TransactionManager(data, pos); break;
            // Bulk load (message type 7) lands here and gets an error, while SQL Server accepts
            // it.
            default:
                w.Error(50000, 16, $"SQL Server stand-in: unsupported TDS message type {type}");
                w.Done(TdsWriter.DoneError, 0, 0);
                break;
        }
        w.Finish();
        Send(w);
    }

    void PreLogin(byte[] data)
    {
        // VERSION, ENCRYPTION (NOT_SUP), INSTOPT, THREADID, MARS; then the terminator and the data.
        var opts = new (byte token, byte[] val)[]
        {
            (0, new byte[] { 16, 0, 0x07, 0xD0, 0, 0 }), (1, new byte[] { 2 }), (2, new byte[] { 0 }),
            (3, new byte[0]), (4, new byte[] { 0 })
        };
        // The client's pre-login options are not read and the answer is fixed, so encryption is
        // never offered. SQL Server answers the client's encryption request and can set up TLS.
        var w = NewWriter();
        int off = opts.Length * 5 + 1;
        foreach (var (t, v) in opts)
        {
            w.Byte(t); w.UShortBE((ushort)off); w.UShortBE((ushort)v.Length); off += v.Length;
        }
        w.Byte(0xFF);
        foreach (var (_, v) in opts) w.Bytes(v);
        Send(w, 4);
    }

    void Login(byte[] d)
    {
        TdsVersion = BinaryPrimitives.ReadUInt32LittleEndian(d.AsSpan(4));
        int reqPacket = (int)BinaryPrimitives.ReadUInt32LittleEndian(d.AsSpan(8));
        if (reqPacket >= 512 && reqPacket <= 32767) PacketSize = reqPacket;
        string Str(int at, bool pwd = false)
        {
            int o = BinaryPrimitives.ReadUInt16LittleEndian(d.AsSpan(at));
            int n = BinaryPrimitives.ReadUInt16LittleEndian(d.AsSpan(at + 2));
            if (n == 0 || o + n * 2 > d.Length) return "";
            var b = d.AsSpan(o, n * 2).ToArray();
            if (pwd) for (int i = 0; i < b.Length; i++) { b[i] ^= 0xA5; b[i] = (byte)((b[i] << 4) | (b[i] >> 4)); }
            return Encoding.Unicode.GetString(b);
        }
        string user = Str(40), password = Str(44, true), app = Str(48), database = Str(68);
        Program.Log($"spid {spid}: login user={user} db={database} app={app} tds=0x{TdsVersion:X8} packet={PacketSize}");
        var w = NewWriter();
        // Only the one configured user name and password are accepted, and integrated (SSPI)
        // authentication is not handled. SQL Server checks its own logins.
        if (user != Program.SqlUser || password != Program.SqlPassword)
        {
            w.Error(18456, 14, $"Login failed for user '{user}'.");
            w.Done(TdsWriter.DoneError, 0, 0); w.Finish(); Send(w); return;
        }
        if (string.IsNullOrEmpty(database)) database = Program.DefaultDatabase;
        try { session = new Session(database) { TdsIs72 = Is72 }; }
        catch (Exception ex)
        {
            Program.Log($"spid {spid}: cannot open database {database}: {ex.Message}");
            w.Error(4060, 11, $"Cannot open database \"{database}\" requested by the login. The login failed.");
            w.Done(TdsWriter.DoneError, 0, 0); w.Finish(); Send(w); return;
        }
        w.EnvChange(1, database, "master");
        w.Info(5701, $"Changed database context to '{database}'.");
        w.EnvChangeBytes(7, TdsWriter.Collation, Array.Empty<byte>());
        w.EnvChange(2, "us_english", "");
        w.EnvChange(4, PacketSize.ToString(), "4096");
        // LOGINACK
        var name = "Microsoft SQL Server";
        w.Byte(0xAD); w.UShort((ushort)(1 + 4 + 1 + name.Length * 2 + 4));
        // The LOGINACK repeats the TDS version the client asked for. SQL Server answers with the
        // version it will speak, which can be lower.
        w.Byte(1); w.UIntBE(TdsVersion); w.BVarChar(name); w.Bytes(new byte[] { 10, 0, 0x06, 0x40 });
        w.Done(0, 0, 0);
        w.Finish();
        Send(w);
    }

    void Rpc(byte[] d, int pos)
    {
        var r = new TdsReader(d, pos, this);
        var w = session.Writer;
        while (r.Pos < d.Length)
        {
            string proc;
            int nameLen = r.UShort();
            if (nameLen == 0xFFFF)
            {
                int id = r.UShort();
                proc = id switch { 10 => "sp_executesql", 12 => "sp_prepexec", 13 => "sp_execute", _ => "#" + id };
            }
            else proc = r.Chars(nameLen);
            // The option flags are read and dropped, so no-metadata and recompile requests have no
            // effect in this stub, unlike in SQL Server.
            r.UShort(); // option flags
            var args = new List<RpcParam>();
            while (r.Pos < d.Length && d[r.Pos] != 0x80 && d[r.Pos] != 0xFF)
            {
                var p = new RpcParam { Name = r.Chars(r.Byte()) };
                p.Output = (r.Byte() & 1) != 0;
                r.TypedValue(p);
                args.Add(p);
            }
            session.ExecuteRpc(proc, args);
            if (r.Pos < d.Length) r.Byte(); // batch separator
            if (AttentionRequested) break;
        }
    }

    void TransactionManager(byte[] d, int pos)
    {
        var r = new TdsReader(d, pos, this);
        int req = r.UShort();
        string name = "";
        var w = session.Writer;
        switch (req)
        {
            // The isolation-level byte before the name is skipped, so a begin request here does
            // not change the isolation level as it does on SQL Server.
            case 5: r.Byte(); name = r.Name(); session.TmBegin(name); break;
            // Commit and rollback ignore the transaction name and the flag that would start a new
            // transaction afterwards, both of which SQL Server honours.
            case 7: name = r.Name(); session.TmCommit(); break;
            case 8: name = r.Name(); session.TmRollback(); break;
            // Save-point and distributed-transaction requests fall here and get an error, while
            // SQL Server carries them out.
            default: w.Error(50000, 16, $"SQL Server stand-in: unsupported transaction request {req}"); break;
        }
        w.Done(0, 0, 0);
    }
}

/// <summary>A parameter of an RPC call, as the client sent it.</summary>
public sealed class RpcParam
{
    public string Name = "";
    public bool Output;
    public object Value; // null = NULL
    public SqlType Type;
}

sealed class TdsReader
{
    readonly byte[] d;
    readonly TdsConnection c;
    public int Pos;
    public TdsReader(byte[] data, int pos, TdsConnection conn) { d = data; Pos = pos; c = conn; }
    public byte Byte() => d[Pos++];
    public int UShort() { int v = BinaryPrimitives.ReadUInt16LittleEndian(d.AsSpan(Pos)); Pos += 2; return v; }
    public int Int() { int v = BinaryPrimitives.ReadInt32LittleEndian(d.AsSpan(Pos)); Pos += 4; return v; }
    public long Long() { long v = BinaryPrimitives.ReadInt64LittleEndian(d.AsSpan(Pos)); Pos += 8; return v; }
    public string Chars(int n) { var s = Encoding.Unicode.GetString(d, Pos, n * 2); Pos += n * 2; return s; }
    /// <summary>Transaction name: a byte count, then UTF-16 (0 = none).</summary>
    public string Name()
    {
        if (Pos >= d.Length) return "";
        int n = Byte();
        n = Math.Min(n, d.Length - Pos);
        var s = Encoding.Unicode.GetString(d, Pos, n & ~1); Pos += n; return s;
    }
    byte[] Take(int n) { var b = d.AsSpan(Pos, n).ToArray(); Pos += n; return b; }

    static readonly Encoding Latin1 = Encoding.Latin1;

    /// <summary>Reads TYPE_INFO and the value of an RPC parameter.</summary>
    public void TypedValue(RpcParam p)
    {
        byte t = Byte();
        switch (t)
        {
            case 0x1F: p.Type = SqlType.Of("int"); p.Value = null; return; // NULL type
            case 0x30: p.Type = SqlType.Of("tinyint"); p.Value = (int)Byte(); return;
            case 0x32: p.Type = SqlType.Of("bit"); p.Value = Byte() != 0; return;
            case 0x34: p.Type = SqlType.Of("smallint"); p.Value = (int)(short)UShort(); return;
            case 0x38: p.Type = SqlType.Of("int"); p.Value = Int(); return;
            case 0x7F: p.Type = SqlType.Of("bigint"); p.Value = Long(); return;
            case 0x3B: p.Type = SqlType.Of("real"); p.Value = (double)BitConverter.Int32BitsToSingle(Int()); return;
            case 0x3E: p.Type = SqlType.Of("float"); p.Value = BitConverter.Int64BitsToDouble(Long()); return;
            case 0x3C: p.Type = SqlType.Of("money"); p.Value = Money8(); return;
            case 0x7A: p.Type = SqlType.Of("smallmoney"); p.Value = Int() / 10000m; return;
            case 0x3D: p.Type = SqlType.Of("datetime"); p.Value = DateTime8(); return;
            case 0x3A: p.Type = SqlType.Of("smalldatetime"); p.Value = DateTime4(); return;
            case 0x26: // INTN
            {
                Byte(); int n = Byte();
                p.Type = SqlType.Of(n switch { 1 => "tinyint", 2 => "smallint", 8 => "bigint", _ => "int" });
                p.Value = n switch { 0 => null, 1 => (object)(int)Byte(), 2 => (int)(short)UShort(), 4 => Int(), _ => Long() };
                return;
            }
            case 0x68: { Byte(); int n = Byte(); p.Type = SqlType.Of("bit"); p.Value = n == 0 ? null : Byte() != 0; return; }
            case 0x6D:
            {
                int max = Byte(); int n = Byte();
                p.Type = SqlType.Of(max == 4 ? "real" : "float");
                p.Value = n == 0 ? null : n == 4 ? (double)BitConverter.Int32BitsToSingle(Int()) : BitConverter.Int64BitsToDouble(Long());
                return;
            }
            case 0x6E:
            {
                Byte(); int n = Byte(); p.Type = SqlType.Of("money");
                p.Value = n == 0 ? null : n == 4 ? Int() / 10000m : Money8();
                return;
            }
            case 0x6F:
            {
                Byte(); int n = Byte(); p.Type = SqlType.Of("datetime");
                p.Value = n == 0 ? null : n == 4 ? DateTime4() : DateTime8();
                return;
            }
            case 0x6A: case 0x6C: case 0x37: case 0x3F:
            {
                Byte(); byte prec = Byte(), scale = Byte(); int n = Byte();
                p.Type = new SqlType("decimal", prec, scale);
                if (n == 0) { p.Value = null; return; }
                bool pos = Byte() == 1;
                var mag = new BigInteger(Take(n - 1), isUnsigned: true);
                decimal v = (decimal)mag / Pow10(scale);
                p.Value = pos ? v : -v;
                return;
            }
            case 0xE7: case 0xEF: case 0xA7: case 0xAF: case 0x27: case 0x2F: case 0xE1: case 0x67:
            {
                bool unicode = t == 0xE7 || t == 0xEF || t == 0xE1 || t == 0x67;
                bool big = t >= 0xA0;
                int max = big ? UShort() : Byte();
                // The collation is skipped, and non-Unicode strings are always decoded as Latin-1
                // below, whereas SQL Server decodes them with the code page of the collation sent.
                if (c.TdsVersion >= 0x71000000 && t != 0xE1) Pos += 5; // collation
                p.Type = new SqlType(t == 0xEF || t == 0xAF || t == 0x2F ? "char" : "varchar", max == 0xFFFF ? -1 : (unicode ? max / 2 : max), 0);
                if (max == 0xFFFF) { p.Value = Plp(unicode); return; }
                int n = big ? UShort() : Byte();
                if ((big && n == 0xFFFF) || (!big && n == 0 && false)) { p.Value = null; return; }
                p.Value = unicode ? Encoding.Unicode.GetString(Take(n)) : Latin1.GetString(Take(n));
                return;
            }
            case 0x63: case 0x23: // NTEXT, TEXT
            {
                Int(); if (c.TdsVersion >= 0x71000000) Pos += 5;
                p.Type = new SqlType("varchar", -1, 0);
                int n = Int();
                if (n == -1) { p.Value = null; return; }
                p.Value = t == 0x63 ? Encoding.Unicode.GetString(Take(n)) : Latin1.GetString(Take(n));
                return;
            }
            case 0xA5: case 0xAD: case 0x25: case 0x2D:
            {
                bool big = t >= 0xA0; int max = big ? UShort() : Byte();
                p.Type = SqlType.Of("varbinary");
                if (max == 0xFFFF) { p.Value = PlpBytes(); return; }
                int n = big ? UShort() : Byte();
                p.Value = big && n == 0xFFFF ? null : Take(n);
                return;
            }
            case 0x22: { Int(); p.Type = SqlType.Of("varbinary"); int n = Int(); p.Value = n == -1 ? null : Take(n); return; }
            case 0x24: { Byte(); int n = Byte(); p.Type = SqlType.Of("uniqueidentifier"); p.Value = n == 0 ? null : new Guid(Take(16)); return; }
        }
        // Types this reader does not know, such as date, time, datetime2, datetimeoffset, xml and
        // table-valued parameters, throw here, while SQL Server accepts them.
        throw new NotSupportedException($"RPC parameter {p.Name} has TDS type 0x{t:X2}, which the stand-in does not read");
    }

    object Plp(bool unicode) { var b = PlpBytes(); return b == null ? null : unicode ? Encoding.Unicode.GetString(b) : Latin1.GetString(b); }
    byte[] PlpBytes()
    {
        long total = Long();
        if (total == -1) return null;
        var ms = new MemoryStream();
        while (true) { int n = Int(); if (n == 0) break; ms.Write(Take(n)); }
        return ms.ToArray();
    }
    decimal Money8() { int hi = Int(); uint lo = (uint)Int(); return (((long)hi << 32) | lo) / 10000m; }
    DateTime DateTime8() { int days = Int(); uint ticks = (uint)Int(); return new DateTime(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round(ticks * 10 / 3.0)); }
    DateTime DateTime4() { int days = UShort(); int mins = UShort(); return new DateTime(1900, 1, 1).AddDays(days).AddMinutes(mins); }
    static decimal Pow10(int n) { decimal r = 1; for (int i = 0; i < n; i++) r *= 10; return r; }
}

/// <summary>Builds the token stream of one answer.</summary>
public sealed class TdsWriter
{
    public const ushort DoneMore = 0x01, DoneError = 0x02, DoneCount = 0x10, DoneAttn = 0x20;
    public const byte TokDone = 0xFD, TokDoneProc = 0xFE, TokDoneInProc = 0xFF;
    public static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 }; // SQL_Latin1_General_CP1_CI_AS
    readonly MemoryStream ms = new();
    readonly TdsConnection conn;
    int pendingDoneAt = -1; // offset of the status word of the last DONE written
    public bool HadError;

    public TdsWriter(TdsConnection c) { conn = c; }
    bool Is72 => conn != null && conn.Is72;
    uint Version => conn?.TdsVersion ?? 0x71000001;
    public byte[] ToArray() => ms.ToArray();

    public void Byte(byte b) => ms.WriteByte(b);
    public void Bytes(ReadOnlySpan<byte> b) => ms.Write(b);
    public void UShort(ushort v) { Span<byte> b = stackalloc byte[2]; BinaryPrimitives.WriteUInt16LittleEndian(b, v); ms.Write(b); }
    public void UShortBE(ushort v) { Span<byte> b = stackalloc byte[2]; BinaryPrimitives.WriteUInt16BigEndian(b, v); ms.Write(b); }
    public void Int(int v) { Span<byte> b = stackalloc byte[4]; BinaryPrimitives.WriteInt32LittleEndian(b, v); ms.Write(b); }
    public void UIntBE(uint v) { Span<byte> b = stackalloc byte[4]; BinaryPrimitives.WriteUInt32BigEndian(b, v); ms.Write(b); }
    public void Long(long v) { Span<byte> b = stackalloc byte[8]; BinaryPrimitives.WriteInt64LittleEndian(b, v); ms.Write(b); }
    public void BVarChar(string s) { s ??= ""; if (s.Length > 255) s = s[..255]; Byte((byte)s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
    public void UsVarChar(string s) { s ??= ""; UShort((ushort)s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }

    /// <summary>Before any token: the DONE written last gets the MORE bit, since more follows.</summary>
    void Token(byte t)
    {
        if (pendingDoneAt >= 0) { SetDoneMore(true); pendingDoneAt = -1; }
        ms.WriteByte(t);
    }
    void SetDoneMore(bool more)
    {
        var buf = ms.GetBuffer();
        ushort st = BinaryPrimitives.ReadUInt16LittleEndian(buf.AsSpan(pendingDoneAt));
        st = more ? (ushort)(st | DoneMore) : (ushort)(st & ~DoneMore);
        BinaryPrimitives.WriteUInt16LittleEndian(buf.AsSpan(pendingDoneAt), st);
    }

    /// <summary>Closes the answer: makes sure it ends with a final DONE.</summary>
    public void Finish()
    {
        if (pendingDoneAt < 0) Done(HadError ? DoneError : (ushort)0, 0, 0);
        pendingDoneAt = -1;
    }

    public void Done(ushort status, ushort curCmd, long count, byte token = TokDone)
    {
        Token(token);
        int at = (int)ms.Position;
        UShort(status); UShort(curCmd);
        if (Is72) Long(count); else Int((int)count);
        pendingDoneAt = at;
    }

    public void EnvChange(byte type, string newV, string oldV)
    {
        Token(0xE3);
        var nb = Encoding.Unicode.GetBytes(newV); var ob = Encoding.Unicode.GetBytes(oldV);
        UShort((ushort)(1 + 1 + nb.Length + 1 + ob.Length));
        Byte(type); Byte((byte)newV.Length); Bytes(nb); Byte((byte)oldV.Length); Bytes(ob);
    }
    public void EnvChangeBytes(byte type, byte[] newV, byte[] oldV)
    {
        Token(0xE3);
        UShort((ushort)(1 + 1 + newV.Length + 1 + oldV.Length));
        Byte(type); Byte((byte)newV.Length); Bytes(newV); Byte((byte)oldV.Length); Bytes(oldV);
    }

    public void Error(int number, byte severity, string message, int line = 1, string proc = "") => Message(0xAA, number, severity, message, line, proc);
    public void Info(int number, string message) => Message(0xAB, number, 0, message, 0, "");
    void Message(byte tok, int number, byte severity, string message, int line, string proc)
    {
        if (tok == 0xAA) HadError = true;
        Token(tok);
        var body = new TdsWriter(conn);
        // Every message carries state 1 and a fixed server name, where SQL Server sends the
        // error's own state and its instance name.
        body.Int(number); body.Byte(1); body.Byte(severity); body.UsVarChar(message); body.BVarChar("COVES-SQL"); body.BVarChar(proc);
        if (Is72) body.Int(line); else body.UShort((ushort)line);
        var b = body.ToArray();
        UShort((ushort)b.Length); Bytes(b);
    }

    public void ReturnStatus(int v) { Token(0x79); Int(v); }

    public void ReturnValue(int ordinal, string name, TdsColumn col, object value)
    {
        Token(0xAC);
        UShort((ushort)ordinal); BVarChar(name); Byte(1);
        if (Is72) Int(0); else UShort(0);
        UShort(0);
        TypeInfo(col);
        Value(col, value);
    }

    public void Result(List<TdsColumn> cols, List<object[]> rows)
    {
        Token(0x81);
        UShort((ushort)cols.Count);
        foreach (var c in cols)
        {
            if (Is72) Int(0); else UShort(0); // user type
            // Every column is described as nullable with unknown updateability and no identity
            // flag, whatever the query returns, while SQL Server reports each column's real flags.
            UShort(0x0001 | 0x0008); // nullable, updateable unknown
            TypeInfo(c);
            if (c.Kind == TdsKind.NText)
            {
                if (Is72) Byte(0); else UsVarChar("");
            }
            BVarChar(c.Name);
        }
        foreach (var row in rows)
        {
            Token(0xD1);
            for (int i = 0; i < cols.Count; i++) Value(cols[i], row[i]);
        }
    }

    void TypeInfo(TdsColumn c)
    {
        switch (c.Kind)
        {
            case TdsKind.Int1: Byte(0x26); Byte(1); break;
            case TdsKind.Int2: Byte(0x26); Byte(2); break;
            case TdsKind.Int4: Byte(0x26); Byte(4); break;
            case TdsKind.Int8: Byte(0x26); Byte(8); break;
            case TdsKind.Bit: Byte(0x68); Byte(1); break;
            case TdsKind.Float4: Byte(0x6D); Byte(4); break;
            case TdsKind.Float8: Byte(0x6D); Byte(8); break;
            case TdsKind.Money: Byte(0x6E); Byte(8); break;
            case TdsKind.Decimal: Byte(0x6A); Byte(17); Byte(c.Precision); Byte(c.Scale); break;
            case TdsKind.DateTime: Byte(0x6F); Byte(8); break;
            case TdsKind.NVarChar: Byte(0xE7); UShort(8000); if (Version >= 0x71000000) Bytes(Collation); break;
            case TdsKind.NText: Byte(0x63); Int(0x7FFFFFFE); if (Version >= 0x71000000) Bytes(Collation); break;
            case TdsKind.Guid: Byte(0x24); Byte(16); break;
            case TdsKind.VarBinary: Byte(0xA5); UShort(8000); break;
        }
    }

    static readonly DateTime Epoch1900 = new(1900, 1, 1);

    void Value(TdsColumn c, object v)
    {
        if (v == null || v is DBNull)
        {
            switch (c.Kind)
            {
                case TdsKind.NVarChar: case TdsKind.VarBinary: UShort(0xFFFF); break;
                case TdsKind.NText: Byte(0); break;
                default: Byte(0); break;
            }
            return;
        }
        switch (c.Kind)
        {
            case TdsKind.Int1: Byte(1); Byte((byte)Convert.ToInt32(v)); break;
            case TdsKind.Int2: Byte(2); UShort((ushort)Convert.ToInt16(v)); break;
            case TdsKind.Int4: Byte(4); Int(Convert.ToInt32(v)); break;
            case TdsKind.Int8: Byte(8); Long(Convert.ToInt64(v)); break;
            case TdsKind.Bit: Byte(1); Byte((byte)(v is bool b ? (b ? 1 : 0) : Convert.ToInt32(v) != 0 ? 1 : 0)); break;
            case TdsKind.Float4: Byte(4); Int(BitConverter.SingleToInt32Bits(Convert.ToSingle(v))); break;
            case TdsKind.Float8: Byte(8); Long(BitConverter.DoubleToInt64Bits(Convert.ToDouble(v))); break;
            case TdsKind.Money:
            {
                long m = (long)decimal.Round(Convert.ToDecimal(v) * 10000m);
                Byte(8); Int((int)(m >> 32)); Int((int)(m & 0xFFFFFFFF));
                break;
            }
            case TdsKind.Decimal:
            {
                decimal d = decimal.Round(Convert.ToDecimal(v), c.Scale, MidpointRounding.AwayFromZero);
                var mag = BigInteger.Abs(new BigInteger(d * Pow10(c.Scale)));
                Byte(17); Byte((byte)(d < 0 ? 0 : 1));
                var bytes = new byte[16];
                mag.TryWriteBytes(bytes, out _, isUnsigned: true);
                Bytes(bytes);
                break;
            }
            case TdsKind.DateTime:
            {
                var dt = v is DateTimeOffset o ? o.LocalDateTime : v is DateOnly dOnly ? dOnly.ToDateTime(TimeOnly.MinValue) : Convert.ToDateTime(v);
                int days = (int)(dt.Date - Epoch1900).TotalDays;
                uint ticks = (uint)Math.Round((dt - dt.Date).TotalMilliseconds * 0.3);
                if (ticks >= 25920000) { ticks = 0; days++; }
                Byte(8); Int(days); Int((int)ticks);
                break;
            }
            case TdsKind.NVarChar:
            {
                var s = Encoding.Unicode.GetBytes(Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture));
                UShort((ushort)s.Length); Bytes(s);
                break;
            }
            case TdsKind.NText:
            {
                var s = Encoding.Unicode.GetBytes(Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture));
                Byte(16); Bytes(new byte[16]); Bytes(new byte[8]); Int(s.Length); Bytes(s);
                break;
            }
            case TdsKind.Guid: Byte(16); Bytes(((Guid)v).ToByteArray()); break;
            case TdsKind.VarBinary: { var bin = (byte[])v; UShort((ushort)bin.Length); Bytes(bin); break; }
        }
    }

    static decimal Pow10(int n) { decimal r = 1; for (int i = 0; i < n; i++) r *= 10; return r; }
}
