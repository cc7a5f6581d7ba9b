// Stand-in for SQL Server: listens for TDS on 127.0.0.1 and runs what SqlClient sends (batches, sp_executesql,
// transactions) on MariaDB, after translating the T-SQL (Translator.cs). Each catalog is a MariaDB database of the
// same name, created and filled by the --init script on first login.
using System.Buffers.Binary;
using System.Collections.Concurrent;
using System.Globalization;
using System.Net;
using System.Net.Sockets;
using System.Text;
using MySqlConnector;

namespace SqlServer;

static class Program
{
    public static string MariaDb = "Server=127.0.0.1;Port=3307;User ID=root", InitFile;
    public static bool Trace = Environment.GetEnvironmentVariable("SQLSERVER_TRACE") == "1";
    static readonly ConcurrentDictionary<string, Db> dbs = new(StringComparer.OrdinalIgnoreCase);

    static void Main(string[] args)
    {
        int port = 1433;
        for (int i = 0; i < args.Length; i++)
            if (args[i] == "--init") InitFile = Path.GetFullPath(args[++i]);
            else if (args[i] == "--mariadb") MariaDb = args[++i];
            else port = int.Parse(args[i], CultureInfo.InvariantCulture);
        var listener = new TcpListener(IPAddress.Loopback, port);
        listener.Start(512);
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}, MariaDB at {MariaDb}");
        while (true)
        {
            var client = listener.AcceptTcpClient();
            client.NoDelay = true;
            new Thread(() => new Session(client).Run()) { IsBackground = true }.Start();
        }
    }

    public static void Forget(string name) => dbs.TryRemove(name, out _);

    public static Db Open(string name)
    {
        // Only ASCII letters, digits and underscores up to 64 characters pass, whereas SQL Server
        // accepts names of up to 128 characters with other characters too.
        if (name.Length == 0 || name.Length > 64 || !name.All(c => char.IsAsciiLetterOrDigit(c) || c == '_'))
            throw new SqlError(4060, $"Cannot open database \"{name}\" requested by the login. The login failed.");
        var db = dbs.GetOrAdd(name, n => new Db { Name = n });
        lock (db)
        {
            if (db.Ready) return db;
            using var my = new MySqlConnection(MariaDb);
            my.Open();
            using var cmd = new MySqlCommand($"SELECT COUNT(*) FROM information_schema.SCHEMATA WHERE SCHEMA_NAME = '{name}'", my);
            // A database the login names that does not exist is created here, and filled from the
            // init script if one was given, whereas SQL Server refuses such a login.
            if (Convert.ToInt32(cmd.ExecuteScalar()) == 0)
            {
                new MySqlCommand($"CREATE DATABASE `{name}`", my).ExecuteNonQuery();
                if (InitFile != null)
                {
                    db.Cache = Db.Fresh;
                    var s = new Session(null) { Database = db };
                    s.Connect();
                    s.RunScript(File.ReadAllText(InitFile));
                    s.Close();
                }
            }
            db.Ready = true;
        }
        return db;
    }
}

/// <summary>A catalog: its MariaDB database, its column types and its translated statements.</summary>
class Db
{
    public string Name; public bool Ready;
    /// <summary>Translations; databases made by the init script share one until their schema changes.</summary>
    public static readonly ConcurrentDictionary<string, List<Stmt>> Fresh = new();
    public ConcurrentDictionary<string, List<Stmt>> Cache = new();
    volatile Dictionary<string, Dictionary<string, SqlType>> schema;

    public void Invalidate() { schema = null; Cache = new(); }

    public SqlType? Column(MySqlConnection my, string table, string column)
    {
        var s = schema;
        if (s == null)
        {
            s = new(StringComparer.OrdinalIgnoreCase);
            using var cmd = new MySqlCommand("SELECT TABLE_NAME, COLUMN_NAME, DATA_TYPE, COLUMN_TYPE, CHARACTER_MAXIMUM_LENGTH, NUMERIC_PRECISION, NUMERIC_SCALE, DATETIME_PRECISION FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE()", my);
            using var r = cmd.ExecuteReader();
            while (r.Read())
            {
                if (!s.TryGetValue(r.GetString(0), out var cols)) s[r.GetString(0)] = cols = new(StringComparer.OrdinalIgnoreCase);
                long Num(int i) => r.IsDBNull(i) ? 0 : Convert.ToInt64(r.GetValue(i));
                cols[r.GetString(1)] = FromMaria(r.GetString(2), r.GetString(3), Num(4), Num(5), Num(6), Num(7));
            }
            schema = s;
        }
        return s.TryGetValue(table, out var c) && c.TryGetValue(column, out var t) ? t : null;
    }

    /// <summary>The SQL Server type that stands for a MariaDB column type.</summary>
    public static SqlType FromMaria(string type, string columnType, long len, long prec, long scale, long dtPrec)
    {
        // Types are guessed from MariaDB's, so every char or varchar column reports as nvarchar
        // and char(36) as uniqueidentifier, whereas SQL Server reports each column's declared
        // type.
        bool unsigned = columnType.Contains("unsigned");
        return type.ToLowerInvariant() switch
        {
            "tinyint" => columnType.StartsWith("tinyint(1)") && !unsigned ? SqlType.Bit : new SqlType(TdsKind.Int, unsigned ? 1 : 2),
            "bit" or "bool" or "boolean" => SqlType.Bit,
            "smallint" => new SqlType(TdsKind.Int, unsigned ? 4 : 2),
            "mediumint" or "int" or "integer" => unsigned ? SqlType.BigInt : SqlType.Int,
            "bigint" => SqlType.BigInt,
            "decimal" or "numeric" => Dec(prec, scale),
            "float" => new SqlType(TdsKind.Float, 4), "double" or "real" => new SqlType(TdsKind.Float, 8),
            "datetime" or "timestamp" => new SqlType(dtPrec > 3 ? TdsKind.DateTime2 : TdsKind.DateTime),
            "date" => new SqlType(TdsKind.Date), "time" => new SqlType(TdsKind.Time),
            "char" when len == 36 => new SqlType(TdsKind.Guid),
            "char" or "varchar" => new SqlType(TdsKind.NVarChar, len is > 0 and <= 4000 ? (int)len : -1),
            "binary" or "varbinary" => new SqlType(TdsKind.VarBinary, len is > 0 and <= 8000 ? (int)len : -1),
            "tinyblob" or "blob" or "mediumblob" or "longblob" => new SqlType(TdsKind.VarBinary, -1),
            _ => SqlType.NVarMax
        };
    }

    public static SqlType Dec(long prec, long scale)
    {
        byte p = (byte)Math.Clamp(prec, 1, 38);
        return new SqlType(TdsKind.Decimal, 0, p, (byte)Math.Min(scale, p));
    }

    /// <summary>The SQL Server type of a result column MariaDB returned.</summary>
    public static SqlType FromResult(MySqlDbColumn c) => c.ProviderType switch
    {
        MySqlDbType.Bool => SqlType.Bit,
        MySqlDbType.UByte => new SqlType(TdsKind.Int, 1),
        MySqlDbType.Byte or MySqlDbType.Int16 => new SqlType(TdsKind.Int, 2),
        MySqlDbType.UInt16 or MySqlDbType.Int24 or MySqlDbType.UInt24 or MySqlDbType.Int32 or MySqlDbType.Null => SqlType.Int,
        MySqlDbType.UInt32 or MySqlDbType.Int64 or MySqlDbType.UInt64 or MySqlDbType.Bit => SqlType.BigInt,
        MySqlDbType.Decimal or MySqlDbType.NewDecimal => Dec(c.NumericPrecision ?? 38, c.NumericScale ?? 0),
        MySqlDbType.Float => new SqlType(TdsKind.Float, 4),
        MySqlDbType.Double => new SqlType(TdsKind.Float, 8),
        MySqlDbType.DateTime or MySqlDbType.Timestamp => new SqlType(c.ColumnSize > 23 ? TdsKind.DateTime2 : TdsKind.DateTime),
        MySqlDbType.Date or MySqlDbType.Newdate => new SqlType(TdsKind.Date),
        MySqlDbType.Time => new SqlType(TdsKind.Time),
        MySqlDbType.Guid => new SqlType(TdsKind.Guid),
        MySqlDbType.Binary or MySqlDbType.VarBinary or MySqlDbType.TinyBlob or MySqlDbType.Blob or MySqlDbType.MediumBlob or MySqlDbType.LongBlob
            => new SqlType(TdsKind.VarBinary, c.ColumnSize is > 0 and <= 8000 ? c.ColumnSize.Value : -1),
        _ => new SqlType(TdsKind.NVarChar, c.ColumnSize is > 0 and <= 4000 ? c.ColumnSize.Value : -1)
    };
}

/// <summary>One client connection and its MariaDB connection.</summary>
class Session(TcpClient client)
{
    public Db Database;
    MySqlConnection my;
    Stream net;
    int packetSize = 4096;
    long identity, rowcount = -1, txId;
    bool inTx;
    Dictionary<string, (object value, SqlType type)> args = new(StringComparer.OrdinalIgnoreCase);

    public void Connect()
    {
        my = new MySqlConnection(Program.MariaDb + ";Database=" + Database.Name + ";AllowUserVariables=true;Pooling=true;Maximum Pool Size=1000");
        my.Open();
        Exec("SET SESSION sql_mode = CONCAT(@@sql_mode, ',NO_BACKSLASH_ESCAPES')");
        Exec("SET SESSION TRANSACTION ISOLATION LEVEL READ COMMITTED");
    }

    public void Close() { my?.Dispose(); my = null; }

    public void Run()
    {
        try
        {
            net = client.GetStream();
            while (TdsReader.ReadMessage(net) is var (type, status, data))
            {
                var w = new TdsWriter();
                // Either reset flag only rolls back an open transaction; SQL Server also resets
                // other session state, and with the skip-transaction flag it keeps the
                // transaction.
                if ((status & 0x18) != 0 && inTx) { Exec("ROLLBACK"); inTx = false; }
                try
                {
                    switch (type)
                    {
                        case 18: Prelogin(w); break;
                        case 16: Login(data, w); break;
                        case 1: Batch(data, w); break;
                        case 3: Rpc(data, w); break;
                        case 14: TransactionRequest(data, w); break;
                        case 6: w.Done(0xFD, 0x20, 0, 0); break;
                        default: throw new SqlError(50000, $"TDS message type {type} is not supported");
                    }
                }
                catch (Exception e) // answered, not a dropped connection (the client would only see "Snix_Read")
                {
                    if (e is not (SqlError or MySqlException or NotSupportedException)) Console.Error.WriteLine("SqlServer stand-in: " + e);
                    Error(w, e);
                    w.Done(0xFD, 0x02, 0, 0);
                }
                w.Send(net, packetSize);
                if (type == 16 && my == null) break;
            }
        }
        catch (IOException) { }
        catch (Exception e) { Console.Error.WriteLine("SqlServer stand-in: " + e); }
        finally { Close(); client.Dispose(); }
    }

    void Prelogin(TdsWriter w)
    {
        // VERSION, ENCRYPTION (2 = not supported), INSTOPT, THREADID, MARS
        byte[][] opts = { new byte[] { 11, 0, 0x08, 0x34, 0, 0 }, new byte[] { 2 }, new byte[] { 0 }, new byte[4], new byte[] { 0 } };
        int offset = opts.Length * 5 + 1;
        for (int i = 0; i < opts.Length; i++)
        {
            w.B((byte)i); w.B((byte)(offset >> 8)); w.B((byte)offset); w.B(0); w.B((byte)opts[i].Length);
            offset += opts[i].Length;
        }
        w.B(0xFF);
        foreach (var o in opts) w.Bytes(o);
    }

    void Login(byte[] data, TdsWriter w)
    {
        // No user name or password is read or checked, so every login is accepted, whereas SQL
        // Server authenticates it.
        int size = BinaryPrimitives.ReadInt32LittleEndian(data.AsSpan(8));
        int ib = BinaryPrimitives.ReadUInt16LittleEndian(data.AsSpan(68)), cch = BinaryPrimitives.ReadUInt16LittleEndian(data.AsSpan(70));
        // A login naming no database lands in a catalog called master made on MariaDB, whereas SQL
        // Server uses the login's default database.
        string name = cch > 0 ? Encoding.Unicode.GetString(data, ib, cch * 2) : "master";
        Database = Program.Open(name);
        Connect();
        w.EnvChange(1, name, "master");
        w.EnvChangeBytes(7, TdsWriter.Collation, Array.Empty<byte>());
        w.EnvChange(2, "us_english", "");
        const string prog = "Microsoft SQL Server";
        w.B(0xAD); w.U16(1 + 4 + 1 + prog.Length * 2 + 4); w.B(1);
        w.Bytes(new byte[] { 0x74, 0x00, 0x00, 0x04 }); w.BVarChar(prog); w.Bytes(new byte[] { 11, 0, 0x08, 0x34 });
        packetSize = Math.Clamp(size, 512, 32767);
        w.EnvChange(4, packetSize.ToString(CultureInfo.InvariantCulture), "4096");
        w.Done(0xFD, 0, 0, 0);
    }

    void Batch(byte[] data, TdsWriter w)
    {
        var r = new TdsReader(data); r.SkipAllHeaders();
        args.Clear();
        Execute(Encoding.Unicode.GetString(data, r.Pos, data.Length - r.Pos), w, false);
    }

    void Rpc(byte[] data, TdsWriter w)
    {
        var r = new TdsReader(data); r.SkipAllHeaders();
        int len = r.U16();
        string proc = len == 0xFFFF ? (r.U16() == 10 ? "sp_executesql" : "?") : r.Str(len);
        r.U16();
        var ps = new List<(string name, object value, SqlType type)>();
        while (r.Pos < data.Length && data[r.Pos] != 0x80 && data[r.Pos] != 0xFF)
        {
            string name = r.BVarChar(); r.B();
            var (v, t) = r.TypedValue();
            ps.Add((name, v, t));
        }
        // Only sp_executesql is run; any other procedure, by name or by number, gets error 2812,
        // whereas SQL Server runs any procedure that exists.
        if (!proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) || ps.Count == 0)
            throw new SqlError(2812, $"Could not find stored procedure '{proc}'.");
        args.Clear();
        // The second parameter, the declaration list, is skipped, so each parameter's type comes
        // from the value sent rather than from its declaration as in SQL Server.
        foreach (var p in ps.Skip(2)) args[p.name] = (p.value, p.type);
        Execute((string)ps[0].value, w, true);
    }

    void TransactionRequest(byte[] data, TdsWriter w)
    {
        var r = new TdsReader(data); r.SkipAllHeaders();
        int req = r.U16();
        var id = BitConverter.GetBytes(txId);
        switch (req)
        {
            case 5:
                // The isolation level carried by the begin request is ignored and the session
                // stays at READ COMMITTED, whereas SQL Server switches to the requested level.
                Exec("START TRANSACTION"); inTx = true;
                w.EnvChangeBytes(8, BitConverter.GetBytes(++txId), Array.Empty<byte>());
                break;
            case 7: case 8:
                Exec(req == 7 ? "COMMIT" : "ROLLBACK"); inTx = false;
                w.EnvChangeBytes((byte)(req == 7 ? 9 : 10), Array.Empty<byte>(), id);
                // A savepoint name sent with a rollback is read and dropped, so the whole
                // transaction rolls back, whereas SQL Server rolls back only to that savepoint.
                r.BVarChar();
                if (r.Pos < data.Length && (r.B() & 1) != 0)
                {
                    Exec("START TRANSACTION"); inTx = true;
                    w.EnvChangeBytes(8, BitConverter.GetBytes(++txId), Array.Empty<byte>());
                }
                break;
            case 9: Exec("SAVEPOINT `" + r.BVarChar() + "`"); break;
            default: throw new SqlError(50000, $"Transaction manager request {req} is not supported");
        }
        w.Done(0xFD, 0, 0, 0);
    }

    void Exec(string sql) { using var cmd = new MySqlCommand(sql, my); cmd.ExecuteNonQuery(); }

    void Execute(string sql, TdsWriter w, bool rpc)
    {
        byte done = rpc ? (byte)0xFF : (byte)0xFD;
        int status = 0;
        try
        {
            foreach (var s in Translate(sql)) Exec(s, w, done);
        }
        catch (Exception e) when (e is SqlError or MySqlException or NotSupportedException or FormatException or InvalidCastException or OverflowException)
        {
            if (Program.Trace) Console.Error.WriteLine("  error: " + e.Message);
            Error(w, e);
            status = 0x02;
        }
        // The return status is always 0 and no output parameter values are sent back, unlike SQL
        // Server, which returns the OUTPUT parameters of sp_executesql.
        if (rpc) { w.B(0x79); w.I32(0); w.Done(0xFE, status, 0, 0); }
        else w.Done(0xFD, status, 0, 0);
    }

    public void RunScript(string sql)
    {
        var w = new TdsWriter();
        Exec("SET foreign_key_checks = 0");
        foreach (var s in Translate(sql))
            try { Exec(s, w, 0xFD); }
            catch (Exception e) when (e is SqlError or MySqlException) { Console.Error.WriteLine($"init: {e.Message}\n  in: {s.Sql}"); }
        Exec("SET foreign_key_checks = 1");
        Database.Cache = Db.Fresh;
    }

    List<Stmt> Translate(string sql)
    {
        string key = sql + "\u0002" + string.Join(",", args.Select(a => a.Key + ":" + a.Value.type));
        if (Database.Cache.TryGetValue(key, out var list)) return list;
        if (Program.Trace) Console.Error.WriteLine("T-SQL: " + sql);
        list = Translator.Translate(sql, args.ToDictionary(a => a.Key, a => a.Value.type, StringComparer.OrdinalIgnoreCase),
            (t, c) => Database.Column(my, t, c), SourceColumns);
        if (Database.Cache.Count > 5000) Database.Cache.Clear();
        Database.Cache[key] = list;
        return list;
    }

    List<string> SourceColumns(string sql)
    {
        using var cmd = new MySqlCommand(Bind(sql, true), my);
        using var r = cmd.ExecuteReader();
        return Enumerable.Range(0, r.FieldCount).Select(r.GetName).ToList();
    }

    void Exec(Stmt s, TdsWriter w, byte done)
    {
        switch (s.Kind)
        {
            case StmtKind.Noop: return;
            case StmtKind.Block: foreach (var x in s.Then) Exec(x, w, done); return;
            case StmtKind.If:
                {
                    using var c = new MySqlCommand(Bind(s.Cond.Sql), my);
                    foreach (var x in Convert.ToInt32(c.ExecuteScalar()) == 1 ? s.Then : s.Else) Exec(x, w, done);
                    return;
                }
            case StmtKind.Use:
                {
                    string old = Database.Name;
                    var db = Program.Open(s.Db);
                    Close(); Database = db; Connect();
                    w.EnvChange(1, Database.Name, old);
                    return;
                }
        }
        string sql = Bind(s.Sql);
        if (Program.Trace) Console.Error.WriteLine("  maria: " + sql);
        using var cmd = new MySqlCommand(sql, my);
        long count = 0;
        bool rows = false;
        using (var r = cmd.ExecuteReader())
        {
            if (r.FieldCount > 0 && s.Kind == StmtKind.Query)
            {
                rows = true;
                var schema = r.GetColumnSchema();
                var cols = new Column[r.FieldCount];
                for (int i = 0; i < cols.Length; i++)
                {
                    var t = Db.FromResult((MySqlDbColumn)schema[i]);
                    if (s.Types != null && i < s.Types.Length && s.Types[i] is { } inf && (inf.Kind != t.Kind || inf.Kind == TdsKind.Int)) t = inf;
                    cols[i] = new Column(s.Names != null && i < s.Names.Length && s.Names[i] != null ? s.Names[i] : r.GetName(i), t);
                }
                w.ColMetadata(cols);
                var row = new object[cols.Length];
                while (r.Read())
                {
                    // converted first: a value that fails must not leave half a ROW before the ERROR token
                    for (int i = 0; i < cols.Length; i++) row[i] = cols[i].Type.Convert(r.GetValue(i));
                    w.B(0xD1);
                    for (int i = 0; i < cols.Length; i++) w.Value(cols[i].Type, row[i]);
                    count++;
                }
            }
            while (r.NextResult()) { }
            if (!rows) count = Math.Max(0, r.RecordsAffected);
        }
        if (s.Kind == StmtKind.Dml && cmd.LastInsertedId > 0) identity = cmd.LastInsertedId;
        if (s.Kind == StmtKind.Ddl) Database.Invalidate();
        if (s.Db != null) Program.Forget(s.Db);
        rowcount = count;
        bool counted = rows || s.Kind == StmtKind.Dml;
        w.Done(done, 0x01 | (counted ? 0x10 : 0), rows ? 0xC1 : s.CurCmd, counted ? count : 0);
    }

    /// <summary>Puts the values of the parameters (and of SCOPE_IDENTITY/@@ROWCOUNT) into the translated text.</summary>
    string Bind(string sql, bool nulls = false)
    {
        // Values are pasted into the text as literals, so MariaDB receives no parameters, whereas
        // SQL Server binds them as typed values.
        if (sql.IndexOf(Translator.Mark) < 0) return sql;
        var parts = sql.Split(Translator.Mark);
        var sb = new StringBuilder();
        for (int i = 0; i < parts.Length; i++)
        {
            if (i % 2 == 0) { sb.Append(parts[i]); continue; }
            var name = parts[i];
            // The identity is the session's last positive insert id and is never cleared, so later
            // batches still see it, whereas SQL Server's SCOPE_IDENTITY is NULL in a scope with no
            // insert.
            object v = nulls ? null : name.Equals("@__identity", StringComparison.Ordinal) ? (identity > 0 ? identity : null)
                : name.Equals("@__rowcount", StringComparison.Ordinal) ? rowcount : args[name].value;
            sb.Append(Literal(v));
        }
        return sb.ToString();
    }

    static string Literal(object v) => v switch
    {
        null => "NULL",
        bool b => b ? "1" : "0",
        string s => "'" + s.Replace("'", "''") + "'",
        DateTime d => "'" + d.ToString("yyyy-MM-dd HH:mm:ss.ffffff", CultureInfo.InvariantCulture) + "'",
        TimeSpan t => "'" + t.ToString("c", CultureInfo.InvariantCulture) + "'",
        Guid g => "'" + g + "'",
        byte[] b => "X'" + Convert.ToHexString(b) + "'",
        double d => d.ToString("R", CultureInfo.InvariantCulture),
        float f => f.ToString("R", CultureInfo.InvariantCulture),
        IFormattable f => f.ToString(null, CultureInfo.InvariantCulture),
        _ => "'" + v.ToString().Replace("'", "''") + "'"
    };

    static void Error(TdsWriter w, Exception e)
    {
        int n = e switch
        {
            SqlError s => s.Number,
            MySqlException m => m.Number switch
            {
                1062 => 2627, 1451 or 1452 => 547, 1146 => 208, 1054 => 207, 1064 => 102, 1048 or 1364 => 515, 1406 => 8152, 1213 => 1205, 1050 => 2714, _ => 50000
            },
            _ => 50000
        };
        // Severity is always 16, the text is MariaDB's, and unlisted MariaDB errors become 50000,
        // whereas SQL Server sends its own numbers, wording and severities.
        w.Error(n, 16, e.Message, e is SqlError se ? se.Line : 1);
    }
}
