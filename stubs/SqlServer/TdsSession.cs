// Part of the stand-in for Microsoft SQL Server (see Program.cs).
using System.Net.Sockets;
using System.Text;
using Npgsql;
using NpgsqlTypes;

// One client TCP connection: TDS 7.4 messages, optionally multiplexed by SMP (MARS), served one at a time
// over one PostgreSQL connection. Each request runs fully and its rows are buffered before they are sent.
sealed class TdsSession
{
    const byte SmpSyn = 1, SmpAck = 2, SmpFin = 4, SmpData = 8;

    // A TDS stream: the raw connection, or one SMP session of it.
    sealed class Channel
    {
        public ushort? Sid;
        public uint SeqIn, SeqOut;
        public readonly MemoryStream Pending = new(), Message = new();
        public byte Type, Status;
        public bool First = true;
    }

    readonly record struct Param(NpgsqlDbType Type, object Value);

    readonly TcpClient client;
    readonly NetworkStream net;
    readonly string pgBase;
    readonly bool log;
    readonly Dictionary<ushort, Channel> sessions = new();
    NpgsqlConnection db;
    NpgsqlTransaction tx;
    long txId;
    string user = "", password = "";
    int packetSize = 4096;
    byte packetId;

    public TdsSession(TcpClient client, string pgBase, bool log)
    {
        this.client = client;
        net = client.GetStream();
        this.pgBase = pgBase;
        this.log = log;
    }

    public void Run()
    {
        var raw = new Channel();
        var h = new byte[16];
        try
        {
            for (int first; (first = net.ReadByte()) >= 0;)
            {
                h[0] = (byte)first;
                if (h[0] == 0x53)  // SMP header: the client switched to MARS after login
                {
                    Read(h, 1, 15);
                    var data = new byte[BitConverter.ToUInt32(h, 4) - 16];
                    Read(data, 0, data.Length);
                    ushort sid = BitConverter.ToUInt16(h, 2);
                    if (h[1] == SmpSyn) sessions[sid] = new Channel { Sid = sid };
                    else if (h[1] == SmpFin) sessions.Remove(sid);
                    else if (h[1] == SmpData && sessions.TryGetValue(sid, out var ch))
                    {
                        ch.SeqIn = BitConverter.ToUInt32(h, 8);
                        SendSmp(ch, SmpAck, Array.Empty<byte>());
                        Feed(ch, data);
                    }
                }
                else
                {
                    Read(h, 1, 7);
                    var packet = new byte[h[2] << 8 | h[3]];
                    Array.Copy(h, packet, 8);
                    Read(packet, 8, packet.Length - 8);
                    Feed(raw, packet);
                }
            }
        }
        catch (Exception e) when (e is IOException or SocketException or ObjectDisposedException) { }
        finally
        {
            db?.Dispose();
            client.Dispose();
        }
    }

    void Read(byte[] b, int off, int n)
    {
        for (int got = 0, r; got < n; got += r)
            if ((r = net.Read(b, off + got, n - got)) == 0) throw new EndOfStreamException();
    }

    // Collects TDS packets until the end of a message, then serves it.
    void Feed(Channel ch, byte[] data)
    {
        ch.Pending.Write(data);
        var buf = ch.Pending.ToArray();
        int pos = 0;
        while (buf.Length - pos >= 8 && buf.Length - pos >= (buf[pos + 2] << 8 | buf[pos + 3]))
        {
            int len = buf[pos + 2] << 8 | buf[pos + 3];
            if (ch.First) { ch.Type = buf[pos]; ch.Status = buf[pos + 1]; ch.First = false; }
            ch.Message.Write(buf, pos + 8, len - 8);
            bool eom = (buf[pos + 1] & 1) != 0;
            pos += len;
            if (!eom) continue;
            var msg = ch.Message.ToArray();
            ch.Message.SetLength(0);
            ch.First = true;
            Serve(ch, ch.Type, ch.Status, msg);
        }
        ch.Pending.SetLength(0);
        ch.Pending.Write(buf, pos, buf.Length - pos);
    }

    void Serve(Channel ch, byte type, byte status, byte[] msg)
    {
        var w = new TdsWriter();
        bool close = false;
        try
        {
            switch (type)
            {
                case 0x12: PreLogin(w, msg); break;
                case 0x10: close = !Login(w, msg); break;
                // An attention message gets an immediate DONE with the attention flag, and nothing
                // is cancelled: each request has already run to its end before the next message is
                // read. SQL Server instead stops the request that is still running.
                case 0x06: w.Done(0xFD, TdsWriter.DoneAttn, 0, 0); break;
                default:
                    if ((status & 0x08) != 0)  // RESETCONNECTION: a pooled connection is reused
                    {
                        // A reset here only rolls back the open transaction and acknowledges it.
                        // SQL Server's connection reset also clears the rest of the session state,
                        // such as temporary tables and SET options.
                        EndTransaction(false);
                        w.EnvChange(18, Array.Empty<byte>(), Array.Empty<byte>());
                    }
                    if (type == 0x01) Exec(w, new Rd(msg, Rd.I32(msg, 0)).Rest(), null, false);
                    else if (type == 0x03) Rpc(w, msg);
                    else if (type == 0x0E) TransactionRequest(w, msg);
                    else throw new InvalidDataException($"unsupported TDS message type 0x{type:X2}");
                    break;
            }
        }
        catch (Exception e) when (e is not IOException)
        {
            Console.WriteLine("TDS request failed: " + e);
            w = new TdsWriter();
            w.Error(50000, 16, e.Message);
            w.Done(0xFD, TdsWriter.DoneError, 0, 0);
        }
        Send(ch, w.ToArray());
        if (close) throw new EndOfStreamException();
    }

    // Splits a response into TDS packets (type 4), wrapped in SMP DATA frames on a MARS session.
    void Send(Channel ch, byte[] data)
    {
        var outBuf = new MemoryStream();
        int chunk = packetSize - 8, pos = 0;
        do
        {
            int n = Math.Min(chunk, data.Length - pos);
            var p = new byte[n + 8];
            p[0] = 0x04;
            p[1] = (byte)(pos + n == data.Length ? 1 : 0);
            p[2] = (byte)((n + 8) >> 8);
            p[3] = (byte)(n + 8);
            p[5] = 0x34;
            p[6] = ++packetId;
            Array.Copy(data, pos, p, 8, n);
            if (ch.Sid == null) outBuf.Write(p);
            else outBuf.Write(SmpFrame(ch, SmpData, p));
            pos += n;
        } while (pos < data.Length);
        net.Write(outBuf.GetBuffer(), 0, (int)outBuf.Length);
    }

    void SendSmp(Channel ch, byte flags, byte[] payload)
    {
        var f = SmpFrame(ch, flags, payload);
        net.Write(f, 0, f.Length);
    }

    // Every frame grants the client a window well ahead of what it has sent.
    static byte[] SmpFrame(Channel ch, byte flags, byte[] payload)
    {
        var f = new byte[16 + payload.Length];
        f[0] = 0x53;
        f[1] = flags;
        BitConverter.GetBytes(ch.Sid.Value).CopyTo(f, 2);
        BitConverter.GetBytes((uint)f.Length).CopyTo(f, 4);
        BitConverter.GetBytes(flags == SmpData ? ++ch.SeqOut : ch.SeqOut).CopyTo(f, 8);
        BitConverter.GetBytes(ch.SeqIn + 1024).CopyTo(f, 12);
        payload.CopyTo(f, 16);
        return f;
    }

    static void PreLogin(TdsWriter w, byte[] msg)
    {
        byte mars = 0;
        for (int i = 0; msg[i] != 0xFF; i += 5)
            if (msg[i] == 4 && Rd.U16BE(msg, i + 3) > 0) mars = msg[Rd.U16BE(msg, i + 1)];
        var options = new (int Token, byte[] Data)[]
        {
            (0, new byte[] { 10, 50, 0x06, 0x40, 0, 0 }),  // VERSION 10.50.1600
            (1, new byte[] { 2 }),                          // ENCRYPT_NOT_SUP: no TLS
            (2, new byte[] { 0 }),                          // INSTOPT: instance matches
            (3, Array.Empty<byte>()),                       // THREADID
            (4, new[] { mars }),                            // MARS as the client asked
        };
        int offset = options.Length * 5 + 1;
        foreach (var (token, data) in options)
        {
            w.U8(token);
            w.U8(offset >> 8); w.U8(offset);
            w.U8(data.Length >> 8); w.U8(data.Length);
            offset += data.Length;
        }
        w.U8(0xFF);
        foreach (var (_, data) in options) w.Bytes(data);
    }

    bool Login(TdsWriter w, byte[] m)
    {
        string Field(int at) => Encoding.Unicode.GetString(m, Rd.U16(m, at), Rd.U16(m, at + 2) * 2);
        int size = Rd.I32(m, 8);
        if (size >= 512) packetSize = size;
        user = Field(40);
        var pw = m.AsSpan(Rd.U16(m, 44), Rd.U16(m, 46) * 2).ToArray();
        for (int i = 0; i < pw.Length; i++)  // undo the LOGIN7 obfuscation: XOR 0xA5, then swap nibbles
        {
            int b = pw[i] ^ 0xA5;
            pw[i] = (byte)((b << 4 | b >> 4) & 0xFF);
        }
        password = Encoding.Unicode.GetString(pw);
        string database = Field(68);
        if (database == "") database = "master";
        try
        {
            db = Open(database.Equals("master", StringComparison.OrdinalIgnoreCase) ? "postgres" : database);
        }
        catch (Exception e)
        {
            Console.WriteLine($"login of '{user}' to {database} failed: {e.Message}");
            if (e is PostgresException { SqlState: "3D000" })
                w.Error(4060, 11, $"Cannot open database \"{database}\" requested by the login. The login failed.");
            w.Error(18456, 14, $"Login failed for user '{user}'.");
            w.Done(0xFD, TdsWriter.DoneError, 0, 0);
            return false;
        }
        w.EnvChange(1, database, "master");
        w.EnvChange(7, TdsWriter.Collation, Array.Empty<byte>());
        w.EnvChange(2, "us_english", "");
        w.LoginAck();
        w.EnvChange(4, packetSize.ToString(), "4096");
        w.Done(0xFD, 0, 0, 0);
        return true;
    }

    NpgsqlConnection Open(string database)
    {
        var cs = new NpgsqlConnectionStringBuilder(pgBase)
        {
            Username = user, Password = password, Database = database, Pooling = false, Enlist = false,
            IncludeErrorDetail = true
        };
        var c = new NpgsqlConnection(cs.ConnectionString);
        c.Open();
        return c;
    }

    // RPC: only sp_executesql (by ProcID 10 or by name), which is what SqlClient sends for a command with parameters.
    void Rpc(TdsWriter w, byte[] msg)
    {
        var r = new Rd(msg, Rd.I32(msg, 0));
        int nameLen = r.U16();
        string proc = nameLen == 0xFFFF ? (r.U16() == 10 ? "sp_executesql" : "?") : r.Str(nameLen);
        r.U16();  // option flags
        var args = new List<(string Name, Param Value)>();
        while (!r.End && r.Peek != 0x80 && r.Peek != 0xFF)
        {
            string name = r.Str(r.U8());
            r.U8();  // status flags
            args.Add((name, ReadParam(r)));
        }
        if (!proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) || args.Count == 0)
        {
            // Any procedure other than sp_executesql fails with error 2812. SQL Server runs any
            // stored procedure it holds, system procedures included.
            w.Error(2812, 16, $"Could not find stored procedure '{proc}'.");
            w.Done(0xFE, TdsWriter.DoneError, 0, 0);
            return;
        }
        var ps = new Dictionary<string, Param>();
        foreach (var (name, value) in args.Skip(2))
            ps[(name.StartsWith('@') ? name : "@" + name).ToLowerInvariant()] = value;
        Exec(w, (string)args[0].Value.Value, ps, true);
    }

    // A typed RPC parameter value, mapped to the PostgreSQL type its column has here (bit → smallint).
    static Param ReadParam(Rd r)
    {
        int type = r.U8();
        switch (type)
        {
            case 0x30: return new(NpgsqlDbType.Smallint, (short)r.U8());
            case 0x32: return new(NpgsqlDbType.Smallint, (short)(r.U8() != 0 ? 1 : 0));
            case 0x34: return new(NpgsqlDbType.Smallint, (short)r.U16());
            case 0x38: return new(NpgsqlDbType.Integer, r.I32());
            case 0x7F: return new(NpgsqlDbType.Bigint, r.I64());
            case 0x3B: return new(NpgsqlDbType.Real, BitConverter.ToSingle(r.Take(4)));
            case 0x3E: return new(NpgsqlDbType.Double, BitConverter.ToDouble(r.Take(8)));
            case 0x3D: return new(NpgsqlDbType.Timestamp, TdsWriter.FromDateTimeParts(r.I32(), (uint)r.I32()));
            case 0x26:  // INTN
            {
                int max = r.U8(), len = r.U8();
                var t = max == 8 ? NpgsqlDbType.Bigint : max == 4 ? NpgsqlDbType.Integer : NpgsqlDbType.Smallint;
                object v = len switch { 0 => null, 1 => (short)r.U8(), 2 => (short)r.U16(), 4 => r.I32(), _ => r.I64() };
                return new(t, v);
            }
            case 0x68:  // BITN
            {
                r.U8();
                return new(NpgsqlDbType.Smallint, r.U8() == 0 ? null : (short)(r.U8() != 0 ? 1 : 0));
            }
            case 0x6D:  // FLTN
            {
                r.U8();
                int len = r.U8();
                object v = len == 0 ? null : len == 4 ? BitConverter.ToSingle(r.Take(4)) : BitConverter.ToDouble(r.Take(8));
                return new(len == 4 ? NpgsqlDbType.Real : NpgsqlDbType.Double, v);
            }
            case 0x6A or 0x6C:  // DECIMALN, NUMERICN
            {
                r.U8(); r.U8();
                int scale = r.U8(), len = r.U8();
                if (len == 0) return new(NpgsqlDbType.Numeric, null);
                bool positive = r.U8() == 1;
                var m = new byte[16];
                r.Take(len - 1).CopyTo(m, 0);
                return new(NpgsqlDbType.Numeric, new decimal(BitConverter.ToInt32(m, 0), BitConverter.ToInt32(m, 4),
                    BitConverter.ToInt32(m, 8), !positive, (byte)scale));
            }
            case 0x6F:  // DATETIMN
            {
                r.U8();
                int len = r.U8();
                object v = len == 0 ? null
                    : len == 4 ? new DateTime(1900, 1, 1).AddDays(r.U16()).AddMinutes(r.U16())
                    : TdsWriter.FromDateTimeParts(r.I32(), (uint)r.I32());
                return new(NpgsqlDbType.Timestamp, v);
            }
            case 0x2A:  // DATETIME2N: time in 10^-scale seconds, then days since 0001-01-01
            {
                int scale = r.U8(), len = r.U8();
                if (len == 0) return new(NpgsqlDbType.Timestamp, null);
                long time = 0;
                var tb = r.Take(len - 3);
                for (int i = tb.Length - 1; i >= 0; i--) time = time << 8 | tb[i];
                var db = r.Take(3);
                long days = db[0] | db[1] << 8 | db[2] << 16;
                for (int i = scale; i < 7; i++) time *= 10;
                return new(NpgsqlDbType.Timestamp, new DateTime(days * TimeSpan.TicksPerDay + time));
            }
            case 0x28:  // DATEN
            {
                int len = r.U8();
                if (len == 0) return new(NpgsqlDbType.Timestamp, null);
                var db = r.Take(3);
                return new(NpgsqlDbType.Timestamp, new DateTime((db[0] | db[1] << 8 | db[2] << 16) * TimeSpan.TicksPerDay));
            }
            case 0x24:  // GUID
            {
                r.U8();
                int len = r.U8();
                return new(NpgsqlDbType.Uuid, len == 0 ? null : new Guid(r.Take(16)));
            }
            case 0xE7 or 0xEF or 0xA7 or 0xAF:  // NVARCHAR, NCHAR, VARCHAR, CHAR
            {
                int max = r.U16();
                r.Take(5);
                var b = max == 0xFFFF ? r.Plp() : r.ShortBytes();
                var enc = type is 0xE7 or 0xEF ? Encoding.Unicode : Encoding.GetEncoding(1252);
                return new(NpgsqlDbType.Text, b == null ? null : enc.GetString(b));
            }
            case 0xA5 or 0xAD:  // VARBINARY, BINARY
            {
                int max = r.U16();
                return new(NpgsqlDbType.Bytea, max == 0xFFFF ? r.Plp() : r.ShortBytes());
            }
            default: throw new InvalidDataException($"unsupported parameter type 0x{type:X2}");
        }
    }

    // Transaction manager request: begin, commit, rollback (whole or to a savepoint), save.
    void TransactionRequest(TdsWriter w, byte[] msg)
    {
        var r = new Rd(msg, Rd.I32(msg, 0));
        int request = r.U16();
        var id = BitConverter.GetBytes(txId);
        try
        {
            switch (request)
            {
                case 5:
                    // A begin while a transaction is already open reuses that transaction, and the
                    // first commit ends it. SQL Server nests transactions instead: each begin
                    // raises the count, and only the outermost commit commits.
                    tx ??= db.BeginTransaction();
                    w.EnvChange(8, BitConverter.GetBytes(++txId), Array.Empty<byte>());
                    break;
                case 7:
                    EndTransaction(true);
                    w.EnvChange(9, Array.Empty<byte>(), id);
                    break;
                case 8:
                    string name = r.Str(r.U8());
                    if (name != "" && tx != null) { tx.Rollback(name); break; }
                    EndTransaction(false);
                    w.EnvChange(10, Array.Empty<byte>(), id);
                    break;
                case 9:
                    // With no open transaction the save point is skipped without an error. SQL
                    // Server rejects a save point outside a transaction.
                    tx?.Save(r.Str(r.U8()));
                    break;
                default: throw new InvalidDataException($"unsupported transaction request {request}");
            }
            w.Done(0xFD, 0, 0, 0);
        }
        catch (Exception e) when (e is NpgsqlException or InvalidOperationException)
        {
            w.Error(3902, 16, (e as PostgresException)?.MessageText ?? e.Message);
            w.Done(0xFD, TdsWriter.DoneError, 0, 0);
        }
    }

    void EndTransaction(bool commit)
    {
        if (tx == null) return;
        var t = tx;
        tx = null;
        try { if (commit) t.Commit(); else t.Rollback(); }
        finally { t.Dispose(); }
    }

    // Runs a batch (or sp_executesql's statement) statement by statement; stops at the first error.
    void Exec(TdsWriter w, string sql, Dictionary<string, Param> ps, bool rpc)
    {
        int done = rpc ? 0xFF : 0xFD;
        bool failed = false;
        var names = new Dictionary<string, string>();
        List<TSql.Stmt> stmts;
        try { stmts = TSql.Translate(sql, names); }
        catch (Exception e)
        {
            Console.WriteLine($"cannot translate: {e.Message}\n  {sql}");
            stmts = new();
            w.Error(102, 15, "Incorrect syntax: " + e.Message);
            failed = true;
        }
        foreach (var st in stmts)
        {
            if (log) Console.WriteLine(st.Sql ?? $"{st.Verb} database {st.Database}");
            try { Run(w, st, ps, names, done); }
            catch (Exception e) when (e is not IOException)
            {
                var pe = e as PostgresException;
                Console.WriteLine($"error: {e.Message}\n  T-SQL: {sql}\n  sent:  {st.Sql}");
                string text = pe == null ? e.Message : pe.MessageText + (pe.Detail != null ? " " + pe.Detail : "");
                w.Error(ErrorNumber(e), 16, text);
                failed = true;
                // Any statement error ends the batch here. In SQL Server, many statement errors,
                // such as a constraint violation, end only that statement, and the rest of the
                // batch still runs.
                break;
            }
        }
        if (rpc)
        {
            w.ReturnStatus(failed ? -6 : 0);
            w.Done(0xFE, failed ? TdsWriter.DoneError : 0, 0, 0);
        }
        else if (failed || !w.HasDone) w.Done(0xFD, failed ? TdsWriter.DoneError : 0, 0, 0);
        else w.ClearMore();
    }

    /// <summary>
    /// Only the PostgreSQL states listed here get a matching SQL Server error number. Every other
    /// failure is reported as 50000, the number SQL Server uses for ad hoc user messages.
    /// </summary>
    static int ErrorNumber(Exception e) => (e as PostgresException)?.SqlState switch
    {
        "23505" => 2627, "23503" => 547, "23502" => 515, "42P01" => 208, "42703" => 207, "42601" => 102,
        "42P07" => 2714, "42P04" => 1801, "3D000" => 911, _ => e is TdsException te ? te.Number : 50000
    };

    sealed class TdsException(int number, string message) : Exception(message)
    {
        public int Number => number;
    }

    void Run(TdsWriter w, TSql.Stmt st, Dictionary<string, Param> ps, Dictionary<string, string> names, int done)
    {
        if (st.Database != null)
        {
            DatabaseCommand(st.Verb, st.Database);
            w.Done(done, TdsWriter.DoneMore, 0, 0);
            return;
        }
        using var cmd = new NpgsqlCommand(st.Sql, db, tx);
        foreach (var name in st.Params)
        {
            if (ps == null || !ps.TryGetValue(name, out var p))
                throw new TdsException(137, $"Must declare the scalar variable \"{name}\".");
            cmd.Parameters.Add(new NpgsqlParameter { NpgsqlDbType = p.Type, Value = p.Value ?? DBNull.Value });
        }
        // inside a transaction a failed statement must not abort it (SQL Server keeps it open)
        tx?.Save("tds_stmt");
        try
        {
            using (var r = cmd.ExecuteReader())
            {
                if (r.FieldCount > 0) ResultSet(w, r, names, done);
                else
                {
                    int n = r.RecordsAffected;
                    int cur = st.Verb switch { "insert" => 0xC3, "delete" => 0xC4, "update" => 0xC5, _ => 0 };
                    w.Done(done, TdsWriter.DoneMore | (n >= 0 ? TdsWriter.DoneCount : 0), cur, Math.Max(n, 0));
                }
            }
            tx?.Release("tds_stmt");
        }
        catch (Exception) when (tx != null && db.State == System.Data.ConnectionState.Open)
        {
            tx.Rollback("tds_stmt");
            throw;
        }
    }

    // CREATE DATABASE x / DROP DATABASE [IF EXISTS] x, run on the maintenance database with the login's credentials.
    void DatabaseCommand(string verb, string name)
    {
        string quoted = "\"" + name.Replace("\"", "\"\"") + "\"";
        using var c = Open("postgres");
        using var cmd = new NpgsqlCommand(
            verb == "create" ? "create database " + quoted : $"drop database if exists {quoted} with (force)", c);
        cmd.ExecuteNonQuery();
    }

    // Buffers all rows, then describes each column the way SQL Server would type it.
    static void ResultSet(TdsWriter w, NpgsqlDataReader r, Dictionary<string, string> names, int done)
    {
        int n = r.FieldCount;
        var oids = new uint[n];
        var colNames = new string[n];
        for (int i = 0; i < n; i++)
        {
            oids[i] = r.GetDataTypeOID(i);
            string name = r.GetName(i);
            colNames[i] = name == "?column?" ? "" : names.GetValueOrDefault(TSql.Lower(name), name);
        }
        var rows = new List<object[]>();
        while (r.Read())
        {
            var row = new object[n];
            for (int i = 0; i < n; i++)
            {
                if (r.IsDBNull(i)) continue;
                row[i] = oids[i] switch
                {
                    16 or 20 or 21 or 23 or 700 or 701 or 1700 or 2950 or 17 => r.GetValue(i),
                    1082 or 1114 or 1184 => r.GetDateTime(i),
                    _ => Convert.ToString(r.GetValue(i), System.Globalization.CultureInfo.InvariantCulture),
                };
            }
            rows.Add(row);
        }
        var types = new ColType[n];
        var scales = new int[n];
        for (int i = 0; i < n; i++)
        {
            var values = rows.Select(x => x[i]).Where(v => v != null);
            types[i] = oids[i] switch
            {
                16 or 21 => ColType.Bit,  // every T-SQL bit column is a smallint here
                23 => ColType.Int4,
                20 => values.All(v => (long)v is >= int.MinValue and <= int.MaxValue) ? ColType.Int4 : ColType.Int8,
                700 => ColType.Flt4,
                701 => ColType.Flt8,
                1700 => ColType.Decimal,
                1082 or 1114 or 1184 => ColType.DateTime,
                2950 => ColType.Guid,
                17 => values.Any(v => ((byte[])v).Length > 8000) ? ColType.VarBinaryMax : ColType.VarBinary,
                _ => values.Any(v => ((string)v).Length > 4000) ? ColType.NVarCharMax : ColType.NVarChar,
            };
            if (types[i] == ColType.Decimal) scales[i] = values.Select(v => (int)((decimal)v).Scale).DefaultIfEmpty(0).Max();
        }
        w.Result(colNames, types, scales, rows);
        w.Done(done, TdsWriter.DoneMore | TdsWriter.DoneCount, 0xC1, rows.Count);
    }

    // Little-endian reader over a request payload.
    sealed class Rd(byte[] b, int pos)
    {
        public static int U16(byte[] b, int at) => b[at] | b[at + 1] << 8;
        public static int U16BE(byte[] b, int at) => b[at] << 8 | b[at + 1];
        public static int I32(byte[] b, int at) => BitConverter.ToInt32(b, at);
        public bool End => pos >= b.Length;
        public int Peek => b[pos];
        public int U8() => b[pos++];
        public int U16() { pos += 2; return U16(b, pos - 2); }
        public int I32() { pos += 4; return I32(b, pos - 4); }
        public long I64() { pos += 8; return BitConverter.ToInt64(b, pos - 8); }
        public byte[] Take(int n) { pos += n; return b.AsSpan(pos - n, n).ToArray(); }
        public string Str(int chars) => Encoding.Unicode.GetString(Take(chars * 2));
        public string Rest() => Encoding.Unicode.GetString(Take(b.Length - pos));
        public byte[] ShortBytes() { int n = U16(); return n == 0xFFFF ? null : Take(n); }

        // PLP: total length (all ones = NULL), then chunks until a zero-length one
        public byte[] Plp()
        {
            if (I64() == -1) return null;
            var m = new MemoryStream();
            for (int n; (n = I32()) != 0;) m.Write(Take(n));
            return m.ToArray();
        }
    }
}
