// Stand-in for Microsoft SQL Server: speaks enough TDS 7.4 for System.Data.SqlClient and runs each
// statement in PostgreSQL (one schema per catalog) after Tsql.Translate has rewritten it.
using System.Net;
using System.Net.Sockets;
using System.Text;
using Npgsql;
using NpgsqlTypes;

/// <summary>
/// Listens on loopback (SQLSERVER_PORT or 1433) and runs one TdsSession per client, after loading a
/// directory's scripts if one is given. A session reassembles TDS packets into messages and answers
/// prelogin. On login it opens a PostgreSQL connection as the client's user and selects the
/// catalog's schema. It then runs batches and RPC calls through Tsql.Translate, binding parameters
/// that TdsReader decodes. TokenWriter builds each reply's token stream, which goes back split into
/// packets of the negotiated size.
/// </summary>
static class Program
{
    public static string PgConnection = "Host=127.0.0.1;Port=5432;Database=sqlserver;Pooling=true;Include Error Detail=true";

    static async Task Main(string[] args)
    {
        int port = int.Parse(Environment.GetEnvironmentVariable("SQLSERVER_PORT") ?? "1433");
        string sqlDir = args.Length > 0 ? args[0] : null;
        string admin = PgConnection + ";Username=sqlstandin;Password=sqlstandin";
        if (sqlDir != null) Loader.LoadIfEmpty(admin, sqlDir);
        var listener = new TcpListener(IPAddress.Loopback, port);
        listener.Start();
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}");
        while (true)
        {
            var client = await listener.AcceptTcpClientAsync();
            _ = Task.Run(() => new TdsSession(client).Run());
        }
    }
}

/// <summary>One client connection: prelogin, login, then SQL batches and RPC calls.</summary>
class TdsSession
{
    const byte Batch = 1, Rpc = 3, Reply = 4, Attention = 6, Login7 = 16, PreLogin = 18;
    readonly TcpClient client;
    readonly NetworkStream stream;
    int packetSize = 4096;
    NpgsqlConnection pg;
    string catalog = "master";

    public TdsSession(TcpClient c) { client = c; stream = c.GetStream(); }

    public void Run()
    {
        try
        {
            while (true)
            {
                var (type, data) = ReadMessage();
                if (data == null) break;
                switch (type)
                {
                    case PreLogin: SendPreLogin(); break;
                    case Login7: if (!DoLogin(data)) return; break;
                    case Batch: RunBatch(Encoding.Unicode.GetString(data, AllHeadersLength(data), data.Length - AllHeadersLength(data)), null); break;
                    case Rpc: RunRpc(data); break;
                    case Attention: Send(new TokenWriter().Done(0x20, 0)); break;
                    // A transaction manager request (type 14), which SqlClient sends for
                    // BeginTransaction, falls here and gets error 50000, whereas SQL Server
                    // begins, commits or rolls back the transaction.
                    default: Send(new TokenWriter().Error(50000, $"Unsupported request {type}").Done(2, 0)); break;
                }
            }
        }
        catch (IOException) { }
        catch (Exception e) { Console.WriteLine(e); }
        finally { pg?.Dispose(); client.Close(); }
    }

    (byte, byte[]) ReadMessage()
    {
        var ms = new MemoryStream();
        byte type = 0;
        while (true)
        {
            var header = new byte[8];
            if (!ReadFull(header)) return (0, null);
            type = header[0];
            int len = (header[2] << 8) | header[3];
            var body = new byte[len - 8];
            if (!ReadFull(body)) return (0, null);
            ms.Write(body);
            if ((header[1] & 1) == 1) return (type, ms.ToArray());
        }
    }

    bool ReadFull(byte[] buf)
    {
        int n = 0;
        while (n < buf.Length)
        {
            int r = stream.Read(buf, n, buf.Length - n);
            if (r == 0) return false;
            n += r;
        }
        return true;
    }

    void Send(TokenWriter w) => SendPackets(w.ToArray());

    void SendPackets(byte[] payload)
    {
        int max = packetSize - 8, off = 0;
        byte id = 1;
        do
        {
            int n = Math.Min(max, payload.Length - off);
            var pkt = new byte[n + 8];
            pkt[0] = Reply;
            pkt[1] = (byte)(off + n >= payload.Length ? 1 : 0);
            pkt[2] = (byte)((n + 8) >> 8); pkt[3] = (byte)(n + 8);
            pkt[6] = id++;
            Array.Copy(payload, off, pkt, 8, n);
            stream.Write(pkt);
            off += n;
        } while (off < payload.Length);
    }

    void SendPreLogin()
    {
        // VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS (off)
        byte[][] opts = { new byte[] { 16, 0, 0x10, 0x00, 0, 0 }, new byte[] { 2 }, new byte[] { 0 }, new byte[4], new byte[] { 0 } };
        var ms = new MemoryStream();
        int offset = opts.Length * 5 + 1;
        for (int i = 0; i < opts.Length; i++)
        {
            ms.WriteByte((byte)i); ms.WriteByte((byte)(offset >> 8)); ms.WriteByte((byte)offset);
            ms.WriteByte((byte)(opts[i].Length >> 8)); ms.WriteByte((byte)opts[i].Length);
            offset += opts[i].Length;
        }
        ms.WriteByte(0xFF);
        foreach (var o in opts) ms.Write(o);
        SendPackets(ms.ToArray());
    }

    static string LoginString(byte[] d, int at, bool password = false)
    {
        int off = BitConverter.ToUInt16(d, at), len = BitConverter.ToUInt16(d, at + 2) * 2;
        var b = new byte[len];
        Array.Copy(d, off, b, 0, len);
        if (password)
            for (int i = 0; i < len; i++) { int x = b[i] ^ 0xA5; b[i] = (byte)(((x & 0x0F) << 4) | (x >> 4)); }
        return Encoding.Unicode.GetString(b);
    }

    bool DoLogin(byte[] d)
    {
        packetSize = Math.Clamp(BitConverter.ToInt32(d, 8), 512, 32767);
        string user = LoginString(d, 40), password = LoginString(d, 44, true), db = LoginString(d, 68);
        if (db.Length > 0) catalog = db;
        var w = new TokenWriter();
        try
        {
            pg = new NpgsqlConnection($"{Program.PgConnection};Username={user.ToLowerInvariant()};Password={password}"); // logins are case-insensitive, roles are kept lower-case
            pg.Open();
            if (!Tsql.UseCatalog(pg, catalog)) throw new TdsException(4060, $"Cannot open database \"{catalog}\" requested by the login. The login failed.");
        }
        catch (Exception e)
        {
            Console.WriteLine($"login {user}@{catalog}: {e.Message}");
            var err = e as TdsException ?? new TdsException(18456, $"Login failed for user '{user}'.");
            Send(w.Error(err.Number, err.Message, 14).Done(2, 0));
            return false;
        }
        w.EnvChange(1, catalog, "master").EnvChangeCollation().EnvChange(4, packetSize.ToString(), "4096").LoginAck().Done(0, 0);
        Send(w);
        return true;
    }

    static int AllHeadersLength(byte[] d) => d.Length >= 4 ? BitConverter.ToInt32(d, 0) : 0;

    void RunRpc(byte[] d)
    {
        var r = new TdsReader(d, AllHeadersLength(d));
        string proc;
        int nameLen = r.UShort();
        if (nameLen == 0xFFFF)
        {
            int id = r.UShort();
            // Only procedure id 10, sp_executesql, is run; other ids such as sp_prepare (11) and
            // sp_execute (12) get error 2812 here, whereas SQL Server runs them.
            if (id != 10) { Send(new TokenWriter().Error(2812, $"Could not find stored procedure id {id}.").Done(2, 0)); return; }
            proc = "sp_executesql";
        }
        else proc = r.Unicode(nameLen);
        r.UShort(); // option flags
        var pars = new List<(string Name, object Value)>();
        while (!r.End) pars.Add(r.Parameter());
        if (proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
            RunBatch((string)pars[0].Value, pars.Skip(2).ToList());
        else
            RunProcedure(proc, pars);
    }

    void RunProcedure(string name, List<(string Name, object Value)> pars)
    {
        string body;
        try { body = Tsql.ProcedureBody(pg, name); }
        catch (Exception e) { Send(new TokenWriter().Error(2812, e.Message).Done(2, 0)); return; }
        RunBatch(body, pars, true);
    }

    void RunBatch(string sql, List<(string Name, object Value)> pars, bool isProc = false)
    {
        var w = new TokenWriter();
        try
        {
            foreach (var stmt in Tsql.Translate(sql, ref catalog, pg))
            {
                using var cmd = new NpgsqlCommand(stmt, pg);
                if (pars != null)
                    foreach (var (n, v) in pars)
                        if (stmt.Contains(n, StringComparison.OrdinalIgnoreCase)) cmd.Parameters.Add(PgParameter(n, v));
                using var reader = cmd.ExecuteReader();
                bool results = false;
                do
                {
                    if (reader.FieldCount == 0) continue;
                    results = true;
                    w.ColMetadata(reader);
                    long rows = 0;
                    while (reader.Read()) { w.Row(reader); rows++; }
                    w.Done(0x11, rows, isProc ? (byte)0xFF : (byte)0xFD);
                } while (reader.NextResult());
                reader.Close();
                if (!results && reader.RecordsAffected >= 0) w.Done(0x11, reader.RecordsAffected, isProc ? (byte)0xFF : (byte)0xFD, 0xC5);
            }
            if (isProc) w.ReturnStatus(0).Done(0, 0, 0xFE); else w.Done(0, 0);
        }
        catch (PostgresException e)
        {
            Console.WriteLine($"{e.MessageText}\n  in: {sql}");
            w.Error(Tsql.ErrorNumber(e.SqlState), e.MessageText).Done(2, 0, isProc ? (byte)0xFE : (byte)0xFD);
        }
        catch (TdsException e) { w.Error(e.Number, e.Message).Done(2, 0); }
        Send(w);
    }

    static NpgsqlParameter PgParameter(string name, object v)
    {
        var p = new NpgsqlParameter(name.TrimStart('@'), v ?? DBNull.Value);
        // Text goes as "unknown" so PostgreSQL types it from where it stands (citext, timestamp, ...).
        if (v is string || v == null) p.NpgsqlDbType = NpgsqlDbType.Unknown;
        return p;
    }
}

class TdsException : Exception
{
    public int Number;
    public TdsException(int n, string m) : base(m) { Number = n; }
}

/// <summary>Reads RPC parameters in TDS encoding.</summary>
class TdsReader
{
    readonly byte[] d; int p;
    public TdsReader(byte[] data, int pos) { d = data; p = pos; }
    public bool End => p >= d.Length;
    public byte Byte() => d[p++];
    public int UShort() { int v = BitConverter.ToUInt16(d, p); p += 2; return v; }
    public string Unicode(int chars) { var s = Encoding.Unicode.GetString(d, p, chars * 2); p += chars * 2; return s; }
    byte[] Bytes(int n) { var b = d.AsSpan(p, n).ToArray(); p += n; return b; }

    public (string, object) Parameter()
    {
        string name = Unicode(Byte());
        Byte(); // status flags
        byte type = Byte();
        switch (type)
        {
            case 0x26: case 0x68: case 0x6D: case 0x6F: case 0x6E: case 0x24: case 0x28:
                {
                    if (type != 0x28) Byte(); // max length
                    int len = Byte();
                    if (len == 0) return (name, null);
                    var b = Bytes(len);
                    return (name, type switch
                    {
                        0x26 => len switch { 1 => (object)(int)b[0], 2 => (int)BitConverter.ToInt16(b), 4 => BitConverter.ToInt32(b), _ => BitConverter.ToInt64(b) },
                        0x68 => b[0] != 0,
                        0x6D => len == 4 ? BitConverter.ToSingle(b) : BitConverter.ToDouble(b),
                        0x6F => len == 4 ? new DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b)).AddMinutes(BitConverter.ToUInt16(b, 2))
                                         : new DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) * 10 / 3.0)),
                        0x6E => (len == 4 ? BitConverter.ToInt32(b) : ((long)BitConverter.ToInt32(b) << 32) | BitConverter.ToUInt32(b, 4)) / 10000m,
                        0x24 => new Guid(b),
                        _ => new DateTime(1, 1, 1).AddDays(b[0] | (b[1] << 8) | (b[2] << 16)),
                    });
                }
            case 0x6A: case 0x6C:
                {
                    Byte(); Byte(); int scale = Byte();
                    int len = Byte();
                    if (len == 0) return (name, null);
                    bool positive = Byte() == 1;
                    var mag = new System.Numerics.BigInteger(Bytes(len - 1), isUnsigned: true);
                    var v = (decimal)mag / (decimal)Math.Pow(10, scale);
                    return (name, positive ? v : -v);
                }
            case 0xE7: case 0xA7: case 0xEF: case 0xAF: case 0xA5: case 0xAD:
                {
                    int max = UShort();
                    bool text = type != 0xA5 && type != 0xAD;
                    if (text) Bytes(5); // collation
                    byte[] b;
                    if (max == 0xFFFF)
                    {
                        ulong total = BitConverter.ToUInt64(d, p); p += 8;
                        if (total == ulong.MaxValue) return (name, null);
                        var ms = new MemoryStream();
                        for (int n; (n = BitConverter.ToInt32(d, p)) != 0;) { p += 4; ms.Write(Bytes(n)); }
                        p += 4;
                        b = ms.ToArray();
                    }
                    else
                    {
                        int len = UShort();
                        if (len == 0xFFFF) return (name, null);
                        b = Bytes(len);
                    }
                    if (!text) return (name, b);
                    return (name, type == 0xE7 || type == 0xEF ? Encoding.Unicode.GetString(b) : Encoding.Latin1.GetString(b));
                }
            // Parameter types not listed above, such as time, datetime2, datetimeoffset or
            // fixed-length int, are refused here, where SQL Server accepts them.
            default: throw new TdsException(8016, $"Parameter {name}: type 0x{type:X2} is not supported.");
        }
    }
}

/// <summary>Builds a TDS token stream.</summary>
class TokenWriter
{
    readonly MemoryStream ms = new();
    static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
    public byte[] ToArray() => ms.ToArray();
    void B(byte b) => ms.WriteByte(b);
    void U16(int v) => ms.Write(BitConverter.GetBytes((ushort)v));
    void I32(int v) => ms.Write(BitConverter.GetBytes(v));
    void BVar(string s) { B((byte)s.Length); ms.Write(Encoding.Unicode.GetBytes(s)); }

    TokenWriter Token(byte token, Action<TokenWriter> body)
    {
        var inner = new TokenWriter();
        body(inner);
        var b = inner.ToArray();
        B(token); U16(b.Length); ms.Write(b);
        return this;
    }

    public TokenWriter EnvChange(byte type, string now, string old) => Token(0xE3, t => { t.B(type); t.BVar(now); t.BVar(old); });
    public TokenWriter EnvChangeCollation() => Token(0xE3, t => { t.B(7); t.B(5); t.ms.Write(Collation); t.B(0); });
    public TokenWriter LoginAck() => Token(0xAD, t => { t.B(1); t.ms.Write(new byte[] { 0x74, 0, 0, 4 }); t.BVar("Microsoft SQL Server"); t.ms.Write(new byte[] { 16, 0, 0, 0 }); });

    public TokenWriter Error(int number, string msg, byte cls = 16) => Token(0xAA, t =>
    {
        t.I32(number); t.B(1); t.B(cls);
        t.U16(msg.Length); t.ms.Write(Encoding.Unicode.GetBytes(msg));
        t.BVar("standin"); t.BVar(""); t.I32(1);
    });

    /// <summary>DONE token; curCmd 0xC1 marks a SELECT's row count, 0xC5 rows changed (what ExecuteNonQuery adds up).</summary>
    public TokenWriter Done(ushort status, long rows, byte token = 0xFD, int curCmd = 0xC1)
    {
        B(token); U16(status); U16(curCmd); ms.Write(BitConverter.GetBytes(rows));
        return this;
    }

    public TokenWriter ReturnStatus(int v) { B(0x79); I32(v); return this; }

    static byte TypeOf(Type t) =>
        t == typeof(long) || t == typeof(int) || t == typeof(short) || t == typeof(byte) ? (byte)0x26 :
        t == typeof(bool) ? (byte)0x68 : t == typeof(DateTime) ? (byte)0x6F : t == typeof(decimal) ? (byte)0x6A :
        t == typeof(double) || t == typeof(float) ? (byte)0x6D : t == typeof(byte[]) ? (byte)0xA5 : (byte)0xE7;

    static int SizeOf(Type t) => t == typeof(long) ? 8 : t == typeof(int) ? 4 : t == typeof(short) ? 2 : t == typeof(byte) ? 1 :
        t == typeof(float) ? 4 : t == typeof(bool) ? 1 : 8;

    Type[] types;

    public TokenWriter ColMetadata(NpgsqlDataReader r)
    {
        types = new Type[r.FieldCount];
        B(0x81); U16(r.FieldCount);
        for (int i = 0; i < r.FieldCount; i++)
        {
            // A date column goes out as SQL Server's datetime, which the readers' GetDateTime takes.
            var t = types[i] = r.GetFieldType(i) == typeof(DateOnly) ? typeof(DateTime) : r.GetFieldType(i);
            I32(0); U16(0x0009); // user type; nullable, updateable unknown
            byte code = TypeOf(t);
            B(code);
            switch (code)
            {
                case 0x26: case 0x68: case 0x6F: case 0x6D: B((byte)SizeOf(t)); break;
                // Every decimal column is described as decimal(38,4), whatever its declared
                // precision and scale, unlike SQL Server, which sends each column's own.
                case 0x6A: B(17); B(38); B(DecimalScale); break;
                case 0xA5: U16(0xFFFF); break;
                // Character columns of any declared length, and Guid and other unmapped values,
                // are described as nvarchar(max) with one fixed collation and sent in chunks,
                // unlike SQL Server, which keeps each column's declared type, length and
                // collation.
                default: U16(0xFFFF); ms.Write(Collation); break;
            }
            BVar(r.GetName(i) == "?column?" ? "" : r.GetName(i));
        }
        return this;
    }

    // Decimals go out with four places, as SQL Server's money does.
    const byte DecimalScale = 4;

    public void Row(NpgsqlDataReader r)
    {
        B(0xD1);
        for (int i = 0; i < types.Length; i++)
        {
            object v = r.IsDBNull(i) ? null : r.GetValue(i);
            if (v is DateOnly d0) v = d0.ToDateTime(TimeOnly.MinValue);
            switch (TypeOf(types[i]))
            {
                case 0x26:
                    if (v == null) { B(0); break; }
                    B((byte)SizeOf(types[i]));
                    ms.Write(types[i] == typeof(long) ? BitConverter.GetBytes((long)v) : types[i] == typeof(int) ? BitConverter.GetBytes((int)v) :
                             types[i] == typeof(short) ? BitConverter.GetBytes((short)v) : new[] { (byte)v });
                    break;
                case 0x68: if (v == null) B(0); else { B(1); B((bool)v ? (byte)1 : (byte)0); } break;
                case 0x6D:
                    if (v == null) { B(0); break; }
                    if (v is float f) { B(4); ms.Write(BitConverter.GetBytes(f)); } else { B(8); ms.Write(BitConverter.GetBytes((double)v)); }
                    break;
                case 0x6F:
                    if (v == null) { B(0); break; }
                    var dt = (DateTime)v;
                    var day = dt.Date;
                    B(8); I32((int)(day - new DateTime(1900, 1, 1)).TotalDays);
                    ms.Write(BitConverter.GetBytes((uint)Math.Round((dt - day).TotalMilliseconds * 0.3)));
                    break;
                case 0x6A:
                    if (v == null) { B(0); break; }
                    var m = (decimal)v;
                    var scaled = new System.Numerics.BigInteger(Math.Round(Math.Abs(m) * 10000m));
                    var bytes = new byte[16];
                    scaled.TryWriteBytes(bytes, out _, isUnsigned: true);
                    B(17); B(m >= 0 ? (byte)1 : (byte)0); ms.Write(bytes);
                    break;
                default:
                    byte[] data = v == null ? null : v is byte[] raw ? raw : Encoding.Unicode.GetBytes(v is DateTime d2 ? d2.ToString("yyyy-MM-dd HH:mm:ss") : Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture));
                    if (data == null) { ms.Write(BitConverter.GetBytes(ulong.MaxValue)); break; }
                    ms.Write(BitConverter.GetBytes((ulong)data.Length));
                    if (data.Length > 0) { I32(data.Length); ms.Write(data); }
                    I32(0);
                    break;
            }
        }
    }
}
