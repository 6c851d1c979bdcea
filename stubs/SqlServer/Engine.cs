// Stand-in for Microsoft SQL Server: databases (one SQLite file each), sessions, and the T-SQL interpreter
// (batches, stored procedures, variables, control flow, transactions, catalog views).
using System.Globalization;
using System.Text;
using Microsoft.Data.Sqlite;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn;

public sealed class Server
{
    public readonly string Dir; public readonly Dictionary<string, string> Logins;
    readonly object gate = new();
    public Server(string dir, Dictionary<string, string> logins)
    {
        Dir = dir; Logins = new(logins, StringComparer.OrdinalIgnoreCase); Directory.CreateDirectory(dir);
        Master(c => Run(c, "CREATE TABLE IF NOT EXISTS __tsql_databases (name TEXT PRIMARY KEY COLLATE NOCASE, id INTEGER, state TEXT, user_access TEXT, created TEXT)"));
        foreach (var (n, i) in new[] { ("master", 1), ("tempdb", 2), ("model", 3), ("msdb", 4) })
            if (DbId(n) == null) Create(n, i);
    }
    static void Run(SqliteConnection c, string sql, params object[] ps)
    {
        using var cmd = c.CreateCommand(); cmd.CommandText = sql;
        for (int i = 0; i < ps.Length; i++) cmd.Parameters.AddWithValue("@" + i, ps[i] ?? DBNull.Value);
        cmd.ExecuteNonQuery();
    }
    public static SqliteConnection Open(string file)
    {
        var c = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = file, Pooling = false, DefaultTimeout = 60 }.ToString());
        c.Open();
        // A double-quoted name is an identifier only, as in T-SQL: an unknown column is an error, not a string.
        foreach (var op in new[] { SQLitePCL.raw.SQLITE_DBCONFIG_DQS_DML, SQLitePCL.raw.SQLITE_DBCONFIG_DQS_DDL }) SQLitePCL.raw.sqlite3_db_config(c.Handle, op, 0, out int _);
        using var cmd = c.CreateCommand(); cmd.CommandText = "PRAGMA journal_mode=WAL; PRAGMA busy_timeout=60000;"; cmd.ExecuteNonQuery();
        return c;
    }
    public T Master<T>(Func<SqliteConnection, T> f) { lock (gate) { using var c = Open(Path.Combine(Dir, "master.sqlite")); return f(c); } }
    public void Master(Action<SqliteConnection> f) => Master(c => { f(c); return 0; });
    public List<object[]> Databases() => Master(c =>
    {
        using var cmd = c.CreateCommand(); cmd.CommandText = "SELECT name, id, state, user_access, created FROM __tsql_databases ORDER BY id";
        using var r = cmd.ExecuteReader(); var l = new List<object[]>();
        while (r.Read()) { var a = new object[5]; r.GetValues(a); l.Add(a); }
        return l;
    });
    public object DbId(string name) => Databases().FirstOrDefault(d => ((string)d[0]).Equals(name, StringComparison.OrdinalIgnoreCase))?[1];
    public object DbName(long id) => Databases().FirstOrDefault(d => Convert.ToInt64(d[1]) == id)?[0];
    public string File(string name)
    {
        var row = Databases().FirstOrDefault(d => ((string)d[0]).Equals(name, StringComparison.OrdinalIgnoreCase));
        return row == null ? null : Path.Combine(Dir, ((string)row[0]).ToLowerInvariant() + ".sqlite");
    }
    public string CanonicalName(string name) => (string)Databases().FirstOrDefault(d => ((string)d[0]).Equals(name, StringComparison.OrdinalIgnoreCase))?[0];
    public void Create(string name, int id = 0)
    {
        if (DbId(name) != null) throw new TsqlError(1801, $"Database '{name}' already exists. Choose a different database name.");
        Master(c =>
        {
            if (id == 0) { using var cmd = c.CreateCommand(); cmd.CommandText = "SELECT ifnull(max(id), 4) + 1 FROM __tsql_databases"; id = Convert.ToInt32(cmd.ExecuteScalar()); }
            Run(c, "INSERT INTO __tsql_databases VALUES (@0, @1, 'ONLINE', 'MULTI_USER', @2)", name, id, Values.Date(DateTime.Now));
        });
        using var db = Open(Path.Combine(Dir, name.ToLowerInvariant() + ".sqlite"));
        Run(db, "CREATE TABLE IF NOT EXISTS __tsql_modules (name TEXT PRIMARY KEY COLLATE NOCASE, type TEXT, parent TEXT COLLATE NOCASE, definition TEXT, created TEXT, modified TEXT)");
        Run(db, "CREATE TABLE IF NOT EXISTS __tsql_sequences (name TEXT PRIMARY KEY COLLATE NOCASE, cur INTEGER, incr INTEGER, start INTEGER, created TEXT)");
    }
    public void Drop(string name)
    {
        var f = File(name) ?? throw new TsqlError(3701, $"Cannot drop the database '{name}', because it does not exist or you do not have permission.");
        Master(c => Run(c, "DELETE FROM __tsql_databases WHERE name = @0", name));
        SqliteConnection.ClearAllPools();
        foreach (var x in new[] { f, f + "-wal", f + "-shm", f + ".seq", f + ".seq-wal", f + ".seq-shm" }) if (System.IO.File.Exists(x)) System.IO.File.Delete(x);
    }
    readonly object seqGate = new();
    /// <summary>A sequence's current value (cur: its value before first use; add: step to take, null to read; cur null:
    /// forget it). Kept in a file beside the database's, outside transactions as SQL Server keeps it, so that NEXT VALUE FOR
    /// is not held up by another session's open transaction.</summary>
    public object Seq(string dbFile, string name, object cur, object add)
    {
        lock (seqGate)
        {
            using var c = Open(dbFile + ".seq");
            Run(c, "CREATE TABLE IF NOT EXISTS seq (name TEXT PRIMARY KEY COLLATE NOCASE, cur INTEGER)");
            if (cur == null) { Run(c, "DELETE FROM seq WHERE name = @0", name); return null; }
            Run(c, "INSERT OR IGNORE INTO seq VALUES (@0, @1)", name, cur);
            if (add != null) Run(c, "UPDATE seq SET cur = cur + @1 WHERE name = @0", name, add);
            using var cmd = c.CreateCommand(); cmd.CommandText = "SELECT cur FROM seq WHERE name = @0"; cmd.Parameters.AddWithValue("@0", name);
            return cmd.ExecuteScalar();
        }
    }
    public void SetState(string name, string col, string value) => Master(c => Run(c, $"UPDATE __tsql_databases SET {col} = @1 WHERE name = @0", name, value));
}

public sealed class Var { public SqlT Type; public object Value; }

public sealed class Frame
{
    public readonly Dictionary<string, Var> Vars = new(StringComparer.OrdinalIgnoreCase);
    public readonly Dictionary<string, (string sql, Tr tr, List<object[]> rows, int pos)> Cursors = new(StringComparer.OrdinalIgnoreCase);
    public string Proc; public bool InProc;
    public Var Get(string name, Session s)
    {
        if (Vars.TryGetValue(name, out var v)) return v;
        throw new TsqlError(137, $"Must declare the scalar variable \"{name}\".");
    }
    public SqlT TryType(string name) => Vars.TryGetValue(name, out var v) ? v.Type : null;
    public void Declare(string name, SqlT t, object value = null) => Vars[name] = new Var { Type = t, Value = Values.Store(t, value) };
}

sealed class ReturnSignal : Exception { public object Value; public ReturnSignal(object v) { Value = v; } }
sealed class LoopSignal : Exception { public bool Break; public LoopSignal(bool b) { Break = b; } }

public sealed partial class Session
{
    public readonly Server Srv; public SqliteConnection Conn; public string Db; public string User = "sa", App = "";
    public int Spid; public long RowCount; public int TranCount; public long TranId; public int LastError;
    public bool NoCount, FmtOnly;
    public TdsWriter Out = new();
    public List<object[]> Capture;            // INSERT ... EXEC collects rows here
    TsqlError caught;
    static long tranSeq;
    readonly Dictionary<string, Dictionary<string, SqlT>> colCache = new(StringComparer.OrdinalIgnoreCase);
    readonly HashSet<string> attached = new(StringComparer.OrdinalIgnoreCase);
    static readonly Dictionary<string, TSqlFragment> parsed = new();

    public Session(Server srv, int spid) { Srv = srv; Spid = spid; }

    /// <summary>
    /// Switching databases closes the old SQLite connection. An open transaction ends with it,
    /// TranCount starts again at 0, and the session's temp tables and table variables are gone. SQL
    /// Server keeps the transaction and the session's temp tables across USE.
    /// </summary>
    public void Use(string db)
    {
        var f = Srv.File(db) ?? throw new TsqlError(911, $"Database '{db}' does not exist. Make sure that the name is entered correctly.");
        var old = Db; Conn?.Dispose(); colCache.Clear(); attached.Clear();
        Conn = Server.Open(f); Values.Register(Conn, this); Db = Srv.CanonicalName(db); TranCount = 0;
        if (old != null && !old.Equals(Db, StringComparison.OrdinalIgnoreCase)) Out.EnvChange(1, Db, old);
    }

    public string Attach(string db)
    {
        if (attached.Add(db)) { var f = Srv.File(db) ?? throw new TsqlError(208, $"Invalid object name '{db}'."); Exec($"ATTACH DATABASE '{f.Replace("'", "''")}' AS {Tr.Q(db)}"); }
        return db;
    }

    // ---------------- SQLite helpers ----------------
    SqliteCommand Cmd(string sql, Dictionary<string, object> ps)
    {
        var c = Conn.CreateCommand(); c.CommandText = sql;
        if (ps != null) foreach (var kv in ps) c.Parameters.AddWithValue(kv.Key, Values.ToDb(kv.Value) ?? DBNull.Value);
        return c;
    }
    public int Exec(string sql, Dictionary<string, object> ps = null) { try { using var c = Cmd(sql, ps); return c.ExecuteNonQuery(); } catch (SqliteException e) { throw Map(e); } }
    public object Scalar(string sql, Dictionary<string, object> ps = null)
    {
        try { using var c = Cmd(sql, ps); var v = c.ExecuteScalar(); return v is DBNull ? null : v; } catch (SqliteException e) { throw Map(e); }
    }
    public List<object[]> Rows(string sql, Dictionary<string, object> ps = null)
    {
        try
        {
            using var c = Cmd(sql, ps); using var r = c.ExecuteReader(); var l = new List<object[]>();
            while (r.Read()) { var a = new object[r.FieldCount]; r.GetValues(a); for (int i = 0; i < a.Length; i++) if (a[i] is DBNull) a[i] = null; l.Add(a); }
            return l;
        }
        catch (SqliteException e) { throw Map(e); }
    }

    /// <summary>
    /// Every SQLite UNIQUE failure comes back as error 2627, whether it comes from a primary key or
    /// from a unique index. The constraint name is made up as PK_ plus the table name. SQL Server
    /// reports a unique index violation as 2601 and names the real constraint. A locked or busy
    /// database becomes 1222, and any other SQLite message becomes error 50000 with that text.
    /// </summary>
    static TsqlError Map(SqliteException e)
    {
        var m = e.Message; int i = m.IndexOf(": '", StringComparison.Ordinal); if (i >= 0 && m.EndsWith("'.")) m = m.Substring(i + 3, m.Length - i - 5);
        string After(string p) => m.Substring(m.IndexOf(p, StringComparison.Ordinal) + p.Length).Trim();
        if (m.Contains("no such table: ")) return new TsqlError(208, $"Invalid object name '{After("no such table: ").Replace("temp.", "")}'.");
        if (m.Contains("no such column: ")) return new TsqlError(207, $"Invalid column name '{After("no such column: ").Split(" - ")[0].Split('.').Last().Trim('"')}'.");
        if (m.Contains("UNIQUE constraint failed: ")) { var t = After("UNIQUE constraint failed: ").Split('.')[0]; return new TsqlError(2627, $"Violation of PRIMARY KEY constraint 'PK_{t}'. Cannot insert duplicate key in object 'dbo.{t}'."); }
        if (m.Contains("NOT NULL constraint failed: ")) { var p = After("NOT NULL constraint failed: ").Split('.'); return new TsqlError(515, $"Cannot insert the value NULL into column '{p.Last()}', table '{p[0]}'; column does not allow nulls. INSERT fails."); }
        if (m.Contains("already exists")) return new TsqlError(2714, $"There is already an object named '{m.Split(' ').Reverse().Skip(2).FirstOrDefault()?.Trim('"')}' in the database.");
        if (m.Contains("database is locked") || m.Contains("busy")) return new TsqlError(1222, "Lock request time out period exceeded.");
        return new TsqlError(50000, m);
    }

    public Dictionary<string, SqlT> ColumnTypes(string table)
    {
        if (seenSchema != schemaVersion) { colCache.Clear(); seenSchema = schemaVersion; }
        if (colCache.TryGetValue(table, out var d)) return d;
        string schema = "main", name = table;
        int dot = table.IndexOf("\".\"", StringComparison.Ordinal);
        if (table.StartsWith("temp.")) { schema = "temp"; name = table.Substring(5); }
        else if (dot > 0) { schema = table.Substring(1, dot - 1); name = table.Substring(dot + 2); }
        name = name.Trim('"').Replace("\"\"", "\"");
        d = new(StringComparer.OrdinalIgnoreCase);
        // A view's columns take the T-SQL types of its query (SQLite gives a UNION's column the type of its first branch, or none).
        var view = schema == "main" && Module(name, "V", out _) is string text ? new Tr(this, new Frame()).Types(((ViewStatementBody)((TSqlScript)Parse(text)).Batches[0].Statements[0]).SelectStatement.QueryExpression) : null;
        foreach (var r in Rows($"PRAGMA {Tr.Q(schema)}.table_xinfo({Tr.Q(name)})"))
        {
            var t = (string)r[2]; var isIdentity = t == "INTEGER" && Convert.ToInt64(r[5]) == 1;
            d[(string)r[1]] = view?.ElementAtOrDefault(Convert.ToInt32(r[0])) ?? (isIdentity ? SqlT.Int : SqlT.Parse(t) ?? (t == "INTEGER" ? SqlT.BigInt : t == "TEXT" ? SqlT.NVarMax : t == "REAL" ? SqlT.Float : t.StartsWith("NUM") ? new SqlT(K.Decimal, 0, 38, 6) : null));
        }
        return d.Count == 0 ? null : colCache[table] = d;
    }
    public List<string> InsertableColumns(string table)
    {
        string schema = table.StartsWith("temp.") ? "temp" : "main"; var name = (schema == "temp" ? table.Substring(5) : table).Trim('"');
        var cols = Rows($"PRAGMA {schema}.table_xinfo({Tr.Q(name)})");
        if (cols.Count == 0) throw new TsqlError(208, $"Invalid object name '{name}'.");
        return cols.Where(r => !((string)r[2] == "INTEGER" && Convert.ToInt64(r[5]) == 1) && Convert.ToInt64(r[6]) == 0).Select(r => (string)r[1]).ToList();
    }
    // A change of the schema in any session makes every session read the column types anew.
    static int schemaVersion; int seenSchema;
    void SchemaChanged() { colCache.Clear(); Interlocked.Increment(ref schemaVersion); }

    // ---------------- objects ----------------
    public static long Hash(string s) { uint h = 2166136261; foreach (var ch in s.ToLowerInvariant()) h = (h ^ ch) * 16777619; return (h & 0x3FFFFFFF) + 1000; }
    static string LastPart(string n) => n.Split('.').Last().Trim('[', ']', '"', ' ');

    /// <summary>
    /// Ids are not assigned and stored as in SQL Server but computed from the lower-cased name with
    /// Hash, landing between 1000 and 1000 + 0x3FFFFFFF. Equal names in different databases get the
    /// same id, and so does a table that is dropped and created again.
    /// </summary>
    public object ObjectId(string name)
    {
        if (name == null) return null;
        var n = LastPart(name);
        if (n.StartsWith("#")) return Scalar("SELECT count(*) FROM sqlite_temp_master WHERE type IN ('table','view') AND name = @n COLLATE NOCASE", new() { ["@n"] = n }) is long c && c > 0 ? Hash(n) : null;
        var parts = name.Split('.');
        if (parts.Length == 3 && parts[0].Trim('[', ']') is var db && db != "" && !db.Equals(Db, StringComparison.OrdinalIgnoreCase))
        {
            var f = Srv.File(db); if (f == null) return null;
            using var other = Server.Open(f); using var cmd = other.CreateCommand();
            cmd.CommandText = "SELECT (SELECT count(*) FROM sqlite_master WHERE name = $n COLLATE NOCASE) + (SELECT count(*) FROM __tsql_modules WHERE name = $n)"; cmd.Parameters.AddWithValue("$n", n);
            return Convert.ToInt64(cmd.ExecuteScalar()) > 0 ? Hash(n) : null;
        }
        var k = Scalar("SELECT (SELECT count(*) FROM sqlite_master WHERE type IN ('table','view') AND name = @n COLLATE NOCASE) + (SELECT count(*) FROM __tsql_modules WHERE name = @n) + (SELECT count(*) FROM __tsql_sequences WHERE name = @n)", new() { ["@n"] = n });
        return Convert.ToInt64(k) > 0 ? Hash(n) : null;
    }

    public object NextValue(string seq)
    {
        var d = Rows("SELECT cur, incr FROM __tsql_sequences WHERE name = @n", new() { ["@n"] = seq }).FirstOrDefault() ?? throw new TsqlError(208, $"Invalid object name '{seq}'.");
        return Srv.Seq(Srv.File(Db), seq, d[0], d[1]);
    }

    /// <summary>
    /// ERROR_STATE and ERROR_LINE give 1 for every error, and ERROR_PROCEDURE gives null. SQL
    /// Server reports the error's own state, line and procedure.
    /// </summary>
    public object ErrorInfo(string what) => caught == null ? null : what switch
    {
        "ERROR_MESSAGE" => caught.Message, "ERROR_NUMBER" => (long)caught.Number, "ERROR_SEVERITY" => (long)caught.Class,
        "ERROR_STATE" => 1L, "ERROR_LINE" => 1L, _ => null
    };

    string Module(string name, string type, out string parent)
    {
        parent = null;
        var r = Rows("SELECT definition, parent FROM __tsql_modules WHERE name = @n AND type = @t", new() { ["@n"] = name, ["@t"] = type });
        if (r.Count == 0) return null; parent = (string)r[0][1]; return (string)r[0][0];
    }

    void SaveModule(string name, string type, string parent, string text, bool alter)
    {
        var exists = Scalar("SELECT count(*) FROM __tsql_modules WHERE name = @n", new() { ["@n"] = name }) is long c && c > 0;
        if (exists && !alter) throw new TsqlError(2714, $"There is already an object named '{name}' in the database.");
        if (!exists && alter && !text.StartsWith("CREATE OR ALTER", StringComparison.OrdinalIgnoreCase)) throw new TsqlError(208, $"Invalid object name '{name}'.");
        if (text.StartsWith("ALTER", StringComparison.OrdinalIgnoreCase)) text = "CREATE" + text.Substring(5);
        Exec("INSERT INTO __tsql_modules (name, type, parent, definition, created, modified) VALUES (@n, @t, @p, @d, @c, @c) ON CONFLICT(name) DO UPDATE SET definition = @d, type = @t, parent = @p, modified = @c",
            new() { ["@n"] = name, ["@t"] = type, ["@p"] = parent, ["@d"] = text, ["@c"] = Values.Date(DateTime.Now) });
    }

    /// <summary>Fills a temp table that stands for a catalog view (sys.*, INFORMATION_SCHEMA.*) from the real state.</summary>
    public string Catalog(string name)
    {
        var key = name.ToLowerInvariant(); var t = "temp." + Tr.Q(key);
        string cols; List<object[]> rows;
        var tables = Rows("SELECT name, type, sql FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE '\\_\\_tsql%' ESCAPE '\\' AND name NOT LIKE 'sqlite%'");
        var modules = Rows("SELECT name, type, parent, definition, created, modified FROM __tsql_modules");
        string now = Values.Date(DateTime.Now);
        switch (key)
        {
            case "sys.databases": case "sys.sysdatabases": case "dbo.sysdatabases":
                // is_read_committed_snapshot_on: a reader in SQLite's WAL mode reads the last committed state, as under that option.
                cols = "name TEXT COLLATE NOCASE, database_id INT, dbid INT, state INT, state_desc TEXT, user_access INT, user_access_desc TEXT, create_date DATETIME, crdate DATETIME, compatibility_level INT, collation_name TEXT, recovery_model_desc TEXT, is_read_only BIT, owner_sid VARBINARY, is_read_committed_snapshot_on BIT";
                // The compatibility level 150, collation Turkish_CI_AS, SIMPLE recovery, owner sid
                // and read-committed-snapshot flag are fixed for every database. Neither CREATE
                // DATABASE nor ALTER DATABASE changes them here.
                rows = Srv.Databases().Select(d => new object[] { d[0], d[1], d[1], (string)d[2] == "ONLINE" ? 0L : (string)d[2] == "OFFLINE" ? 6L : 5L, d[2], (string)d[3] == "MULTI_USER" ? 0L : (string)d[3] == "SINGLE_USER" ? 1L : 2L, d[3], d[4], d[4], 150L, "Turkish_CI_AS", "SIMPLE", 0L, new byte[] { 1 }, 1L }).ToList();
                break;
            case "sys.tables": case "sys.views": case "sys.objects": case "sys.all_objects": case "sys.procedures": case "sys.triggers": case "sys.sysobjects": case "dbo.sysobjects":
                cols = "name TEXT COLLATE NOCASE, object_id INT, id INT, parent_object_id INT, parent_id INT, schema_id INT, type TEXT, xtype TEXT, type_desc TEXT, create_date DATETIME, modify_date DATETIME, is_disabled BIT, is_ms_shipped BIT, parent_class INT";
                // For tables, create_date and modify_date are the time of this query rather than
                // each table's own creation time as in SQL Server. Every object reports schema_id
                // 1 (dbo).
                rows = tables.Select(r => new object[] { r[0], Hash((string)r[0]), Hash((string)r[0]), 0L, 0L, 1L, (string)r[1] == "view" ? "V" : "U", (string)r[1] == "view" ? "V" : "U", (string)r[1] == "view" ? "VIEW" : "USER_TABLE", now, now, 0L, 0L, 0L })
                    .Concat(modules.Select(m => new object[] { m[0], Hash((string)m[0]), Hash((string)m[0]), m[2] == null ? 0L : Hash((string)m[2]), m[2] == null ? 0L : Hash((string)m[2]), 1L, m[1], m[1],
                        (string)m[1] switch { "P" => "SQL_STORED_PROCEDURE", "TR" => "SQL_TRIGGER", "FN" => "SQL_SCALAR_FUNCTION", _ => "VIEW" }, m[4], m[5], 0L, 0L, 1L }))
                    .Concat(Rows("SELECT name, created FROM __tsql_sequences").Select(q => new object[] { q[0], Hash((string)q[0]), Hash((string)q[0]), 0L, 0L, 1L, "SO", "SO", "SEQUENCE_OBJECT", q[1], q[1], 0L, 0L, 1L }))
                    .Where(r => (string)r[6] != "V" || !modules.Any(m => ((string)m[0]).Equals((string)r[0], StringComparison.OrdinalIgnoreCase)) || r[12] is long)
                    .GroupBy(r => ((string)r[0]).ToLowerInvariant() + r[6]).Select(g => g.First()).ToList();
                var only = key switch { "sys.tables" => "U", "sys.views" => "V", "sys.procedures" => "P", "sys.triggers" => "TR", _ => null };
                if (only != null) rows = rows.Where(r => (string)r[6] == only).ToList();
                break;
            case "sys.all_sql_modules": case "sys.sql_modules": case "sys.syscomments":
                cols = "object_id INT, id INT, definition TEXT, text TEXT";
                rows = modules.Select(m => new object[] { Hash((string)m[0]), Hash((string)m[0]), m[3], m[3] }).ToList();
                break;
            case "sys.sequences":
                cols = "name TEXT COLLATE NOCASE, object_id INT, schema_id INT, current_value BIGINT, start_value BIGINT, increment BIGINT, create_date DATETIME";
                rows = Rows("SELECT name, cur, start, incr, created FROM __tsql_sequences").Select(r => new object[] { r[0], Hash((string)r[0]), 1L, Srv.Seq(Srv.File(Db), (string)r[0], r[1], null), r[2], r[3], r[4] }).ToList();
                break;
            // Only dbo is listed, whereas a SQL Server database also has sys, guest,
            // INFORMATION_SCHEMA and the fixed role schemas.
            case "sys.schemas": cols = "name TEXT, schema_id INT, principal_id INT"; rows = new() { new object[] { "dbo", 1L, 1L } }; break;
            case "sys.syslogins": case "sys.sql_logins": case "sys.server_principals": case "dbo.syslogins":
                cols = "name TEXT COLLATE NOCASE, loginname TEXT COLLATE NOCASE, principal_id INT, type TEXT, type_desc TEXT, is_disabled BIT, dbname TEXT";
                // Every login is reported as a SQL login with master as its default database. Its
                // principal_id is its place in the list, not a stored id.
                rows = Srv.Logins.Keys.Select((l, i) => new object[] { l, l, (long)i + 1, "S", "SQL_LOGIN", 0L, "master" }).ToList();
                break;
            case "sys.columns": case "sys.all_columns": case "information_schema.columns": case "sys.syscolumns":
                bool isc = key.StartsWith("information");
                cols = isc ? "TABLE_CATALOG TEXT, TABLE_SCHEMA TEXT, TABLE_NAME TEXT COLLATE NOCASE, COLUMN_NAME TEXT COLLATE NOCASE, ORDINAL_POSITION INT, COLUMN_DEFAULT TEXT, IS_NULLABLE TEXT, DATA_TYPE TEXT, CHARACTER_MAXIMUM_LENGTH INT, NUMERIC_PRECISION INT, NUMERIC_SCALE INT"
                    : "object_id INT, id INT, name TEXT COLLATE NOCASE, column_id INT, system_type_id INT, max_length INT, precision INT, scale INT, is_nullable BIT, is_identity BIT";
                rows = new();
                foreach (var tb in tables)
                    foreach (var c in Rows($"PRAGMA table_xinfo({Tr.Q((string)tb[0])})"))
                    {
                        var ty = (string)c[2]; var st = SqlT.Parse(ty) ?? SqlT.Int; bool ident = ty == "INTEGER" && Convert.ToInt64(c[5]) == 1;
                        var dtn = ident ? "int" : ty.Split('(')[0].ToLowerInvariant();
                        // system_type_id is 0 for every column, and max_length is 8 for every
                        // column that is not nvarchar. Code that reads real types from
                        // sys.columns, as it can in SQL Server, gets none here.
                        rows.Add(isc ? new object[] { Db, "dbo", tb[0], c[1], (long)c[0] + 1, c[4], Convert.ToInt64(c[3]) == 0 ? "YES" : "NO", dtn,
                            st.Kind == K.NVarChar ? (st.IsMax ? -1L : st.Len) : null, st.Kind == K.Decimal ? (long)st.Prec : null, st.Kind == K.Decimal ? (long)st.Scale : null }
                            : new object[] { Hash((string)tb[0]), Hash((string)tb[0]), c[1], (long)c[0] + 1, 0L, (long)(st.Kind == K.NVarChar ? (st.IsMax ? -1 : st.Len * 2) : 8), (long)st.Prec, (long)st.Scale,
                            Convert.ToInt64(c[3]) == 0 ? 1L : 0L, ident ? 1L : 0L });
                    }
                break;
            case "information_schema.tables":
                cols = "TABLE_CATALOG TEXT, TABLE_SCHEMA TEXT, TABLE_NAME TEXT COLLATE NOCASE, TABLE_TYPE TEXT";
                rows = tables.Select(r => new object[] { Db, "dbo", r[0], (string)r[1] == "view" ? "VIEW" : "BASE TABLE" }).ToList();
                break;
            case "information_schema.routines":
                cols = "SPECIFIC_NAME TEXT COLLATE NOCASE, ROUTINE_CATALOG TEXT, ROUTINE_SCHEMA TEXT, ROUTINE_NAME TEXT COLLATE NOCASE, ROUTINE_TYPE TEXT, ROUTINE_DEFINITION TEXT, CREATED DATETIME, LAST_ALTERED DATETIME";
                rows = modules.Where(m => (string)m[1] is "P" or "FN").Select(m => new object[] { m[0], Db, "dbo", m[0], (string)m[1] == "P" ? "PROCEDURE" : "FUNCTION", m[3], m[4], m[5] }).ToList();
                break;
            case "information_schema.views":
                cols = "TABLE_CATALOG TEXT, TABLE_SCHEMA TEXT, TABLE_NAME TEXT COLLATE NOCASE, VIEW_DEFINITION TEXT";
                rows = modules.Where(m => (string)m[1] == "V").Select(m => new object[] { Db, "dbo", m[0], m[3] }).ToList();
                break;
            case "sys.indexes":
                // The tables' indexes; those that SQLite makes for a PRIMARY KEY or UNIQUE constraint count as the key's.
                cols = "name TEXT COLLATE NOCASE, object_id INT, index_id INT, type INT, type_desc TEXT, is_unique BIT, is_primary_key BIT, is_unique_constraint BIT";
                // Every index is reported as NONCLUSTERED, with index_id taken from its place in
                // the list starting at 2. Tables get no heap or clustered row with index_id 0 or 1
                // as in SQL Server.
                rows = Rows("SELECT name, tbl_name, sql FROM sqlite_master WHERE type = 'index' AND tbl_name NOT LIKE '\\_\\_tsql%' ESCAPE '\\'")
                    .Select((r, i) => new object[] { r[0], Hash((string)r[1]), (long)i + 2, 2L, "NONCLUSTERED", r[2] == null || ((string)r[2]).StartsWith("CREATE UNIQUE", StringComparison.OrdinalIgnoreCase) ? 1L : 0L, r[2] == null ? 1L : 0L, 0L }).ToList();
                break;
            case "sys.foreign_keys": case "sys.foreign_key_columns": case "sys.stats":
                // Foreign keys are not kept, and SQLite keeps no named statistics: these are empty.
                cols = key == "sys.foreign_keys" ? "name TEXT COLLATE NOCASE, object_id INT, parent_object_id INT, referenced_object_id INT"
                    : key == "sys.stats" ? "name TEXT COLLATE NOCASE, object_id INT, stats_id INT, auto_created BIT, user_created BIT"
                    : "constraint_object_id INT, constraint_column_id INT, parent_object_id INT, parent_column_id INT, referenced_object_id INT, referenced_column_id INT";
                rows = new();
                break;
            default: throw new TsqlError(208, $"Invalid object name '{name}'.");
        }
        Exec($"DROP TABLE IF EXISTS {t}"); Exec($"CREATE TEMP TABLE {Tr.Q(key)} ({cols})");
        var n = cols.Split(',').Length; var ins = $"INSERT INTO {t} VALUES ({string.Join(", ", Enumerable.Range(0, n).Select(i => "@" + i))})";
        foreach (var r in rows) Exec(ins, Enumerable.Range(0, n).ToDictionary(i => "@" + i, i => r[i]));
        colCache.Remove(t);
        return t;
    }

    // ---------------- results ----------------
    void Done(Frame f, bool count, long n, ushort cmd = 0xC3) =>
        Out.Done((ushort)(0x01 | (count && !NoCount ? 0x10 : 0)), n, f.InProc ? (byte)0xFF : (byte)0xFD, count ? cmd : (ushort)0);

    /// <summary>Runs a query and sends its rows as a result set (or collects them for INSERT ... EXEC).</summary>
    public long SendQuery(string sql, Tr tr, Frame f)
    {
        List<object[]> rows = new(); var cols = new List<(string, SqlT)>();
        try
        {
            using var c = Cmd(sql, tr.Params); using var r = c.ExecuteReader();
            int n = r.FieldCount;
            while (!FmtOnly && r.Read()) { var a = new object[n]; r.GetValues(a); for (int i = 0; i < n; i++) if (a[i] is DBNull) a[i] = null; rows.Add(a); }
            cols = Types(r, tr, rows);
        }
        catch (SqliteException e) { throw Map(e); }
        if (Capture != null) { Capture.AddRange(rows); return rows.Count; }
        if (cols.Count == 0) return 0;
        Out.ColMetadata(cols);
        foreach (var row in rows) { Out.W.Write((byte)0xD1); for (int i = 0; i < cols.Count; i++) Out.Value(cols[i].Item2, row[i]); }
        Done(f, true, rows.Count, 0xC1);
        return rows.Count;
    }

    List<(string, SqlT)> Types(SqliteDataReader r, Tr tr, List<object[]> rows)
    {
        var cols = new List<(string, SqlT)>(); DataTableLite schema = null;
        for (int i = 0; i < r.FieldCount; i++)
        {
            var name = r.GetName(i); OutCol oc = null; tr.Cols?.TryGetValue(name, out oc);
            SqlT t = oc?.Hint;
            if (t == null)
            {
                schema ??= new DataTableLite(r);
                var (bt, bc) = schema.Base(i);
                if (bc != null) ColumnTypes(bt)?.TryGetValue(bc, out t);
            }
            if (rows != null) t ??= FromValues(rows, i);
            cols.Add((oc != null ? oc.Name : name.StartsWith("__c") ? "" : name, t));
        }
        return cols;
    }

    /// <summary>The column names of a query's result.</summary>
    public List<string> ColumnNames(string sql, Dictionary<string, object> ps)
    {
        try { using var c = Cmd(sql, ps); using var r = c.ExecuteReader(); return Enumerable.Range(0, r.FieldCount).Select(r.GetName).ToList(); }
        catch (SqliteException e) { throw Map(e); }
    }

    List<(string, SqlT)> Describe(string sql, Tr tr)
    {
        try { using var c = Cmd(sql, tr.Params); using var r = c.ExecuteReader(); return Types(r, tr, null); }
        catch (SqliteException e) { throw Map(e); }
    }

    sealed class DataTableLite
    {
        readonly System.Data.DataTable t;
        public DataTableLite(SqliteDataReader r) { try { t = r.GetSchemaTable(); } catch { } }
        public (string, string) Base(int i)
        {
            if (t == null || i >= t.Rows.Count) return (null, null);
            var row = t.Rows[i]; var tbl = row["BaseTableName"] as string; var col = row["BaseColumnName"] as string; var sch = row["BaseSchemaName"] as string;
            if (string.IsNullOrEmpty(tbl) || string.IsNullOrEmpty(col)) return (null, null);
            return ((sch == "temp" ? "temp." : sch != null && sch != "main" ? Tr.Q(sch) + "." : "") + Tr.Q(tbl), col);
        }
    }

    static SqlT FromValues(List<object[]> rows, int i)
    {
        var vals = rows.Select(r => r[i]).Where(v => v != null).ToList();
        if (vals.Count == 0) return SqlT.Int;
        if (vals.All(v => v is long)) return vals.All(v => (long)v >= int.MinValue && (long)v <= int.MaxValue) ? SqlT.Int : SqlT.BigInt;
        if (vals.All(v => v is long || v is double)) return SqlT.Float;
        if (vals.All(v => v is byte[])) return SqlT.Bin;
        return vals.Any(v => v is string s && s.Length > 4000) ? SqlT.NVarMax : SqlT.NVarChar;
    }

    // ---------------- batches ----------------
    public static TSqlFragment Parse(string sql)
    {
        lock (parsed) if (parsed.TryGetValue(sql, out var f0)) return f0;
        var p = new TSql160Parser(true);
        var frag = p.Parse(new StringReader(sql), out var errs);
        if (errs.Count > 0) throw new TsqlError(102, errs[0].Message, 15);
        lock (parsed) { if (parsed.Count > 2000) parsed.Clear(); parsed[sql] = frag; }
        return frag;
    }

    public void RunBatch(string sql, Frame f)
    {
        var script = (TSqlScript)Parse(sql);
        foreach (var b in script.Batches) foreach (var st in b.Statements) Run(st, f, sql);
    }

    void Block(IEnumerable<TSqlStatement> sts, Frame f, string src) { foreach (var s in sts) Run(s, f, src); }

    public object Eval(ScalarExpression e, Frame f)
    {
        switch (e)
        {
            case null: return null;
            case NullLiteral: return null;
            case IntegerLiteral i: return long.Parse(i.Value, CultureInfo.InvariantCulture);
            case StringLiteral s: return s.Value;
            case VariableReference v: return f.Get(v.Name, this).Value;
            case UnaryExpression { UnaryExpressionType: UnaryExpressionType.Negative, Expression: IntegerLiteral il }: return -long.Parse(il.Value, CultureInfo.InvariantCulture);
        }
        var tr = new Tr(this, f); var x = tr.Expr(e);
        return Scalar("SELECT " + x, tr.Params);
    }

    bool Test(BooleanExpression b, Frame f)
    {
        var tr = new Tr(this, f); var c = tr.Cond(b);
        return Scalar("SELECT CASE WHEN " + c + " THEN 1 ELSE 0 END", tr.Params) is long l && l == 1;
    }

    static string Text(TSqlFragment st, string src) => src.Substring(st.StartOffset, st.FragmentLength);

    void Run(TSqlStatement st, Frame f, string src)
    {
        switch (st)
        {
            case SelectStatement s: Select(s, f); break;
            case InsertStatement i:
                {
                    var tr = new Tr(this, f);
                    if (i.InsertSpecification.InsertSource is ExecuteInsertSource ex)
                    {
                        var spec = new InsertSpecification { Target = i.InsertSpecification.Target };
                        foreach (var c in i.InsertSpecification.Columns) spec.Columns.Add(c);
                        var rows = new List<object[]>(); var old = Capture; Capture = rows;
                        try { Execute(ex.Execute, null, f); } finally { Capture = old; }
                        var head = tr.Insert(new InsertSpecification { Target = spec.Target, InsertSource = new ValuesInsertSource() }.Also(x => { foreach (var c in spec.Columns) x.Columns.Add(c); }), out _);
                        head = head.Substring(0, head.LastIndexOf(')') + 1);
                        foreach (var r in rows) Exec(head + " VALUES (" + string.Join(", ", r.Select((_, k) => "@r" + k)) + ")", r.Select((v, k) => (v, k)).ToDictionary(p => "@r" + p.k, p => p.v));
                        RowCount = rows.Count; Done(f, true, rows.Count); break;
                    }
                    var sql = tr.With(i.WithCtesAndXmlNamespaces) + tr.Insert(i.InsertSpecification, out _);
                    if (i.InsertSpecification.OutputClause != null) { RowCount = SendQuery(sql, tr, f); break; }
                    RowCount = Exec(sql, tr.Params); Done(f, true, RowCount); break;
                }
            case UpdateStatement u: { var tr = new Tr(this, f); var sql = tr.With(u.WithCtesAndXmlNamespaces) + tr.Update(u.UpdateSpecification, out _); RowCount = u.UpdateSpecification.OutputClause != null ? SendQuery(sql, tr, f) : Exec(sql, tr.Params); if (u.UpdateSpecification.OutputClause == null) Done(f, true, RowCount); break; }
            case DeleteStatement d: { var tr = new Tr(this, f); var sql = tr.With(d.WithCtesAndXmlNamespaces) + tr.Delete(d.DeleteSpecification, out _); RowCount = Exec(sql, tr.Params); Done(f, true, RowCount); break; }
            // Truncation is a plain DELETE, so sqlite_sequence keeps its last value. The identity
            // does not return to its seed as it does after TRUNCATE TABLE in SQL Server.
            case TruncateTableStatement t: Exec("DELETE FROM " + new Tr(this, f).Table(t.TableName)); Done(f, false, 0); break;
            case CreateTableStatement ct:
                {
                    var tr = new Tr(this, f); var sql = tr.CreateTable(Tr.Plain(ct.SchemaObjectName), ct.Definition, out var seed);
                    Exec(sql); SchemaChanged();
                    if (seed != null) Exec("INSERT INTO sqlite_sequence (name, seq) VALUES (@n, @s)", new() { ["@n"] = Tr.Plain(ct.SchemaObjectName), ["@s"] = seed - 1 });
                    Done(f, false, 0); break;
                }
            case AlterTableAddTableElementStatement at:
                {
                    var tr = new Tr(this, f); var t = tr.Table(at.SchemaObjectName);
                    foreach (var c in at.Definition.ColumnDefinitions) Exec(tr.AddColumn(t, c));
                    // Of the constraints that ALTER TABLE ADD names, only UNIQUE ones take effect,
                    // each becoming a unique index. PRIMARY KEY, FOREIGN KEY, CHECK and DEFAULT
                    // constraints are accepted and ignored.
                    foreach (var uc in at.Definition.TableConstraints.OfType<UniqueConstraintDefinition>())
                        Exec($"CREATE UNIQUE INDEX IF NOT EXISTS {Tr.Q("UX_" + Tr.Plain(at.SchemaObjectName) + "_" + string.Join("_", uc.Columns.Select(x => x.Column.MultiPartIdentifier.Identifiers.Last().Value)))} ON {t} ({string.Join(", ", uc.Columns.Select(x => Tr.Q(x.Column.MultiPartIdentifier.Identifiers.Last().Value)))})");
                    SchemaChanged(); Done(f, false, 0); break;
                }
            case AlterTableDropTableElementStatement dt:
                {
                    var t = new Tr(this, f).Table(dt.SchemaObjectName);
                    // Only column drops are carried out; DROP CONSTRAINT and the other element
                    // kinds are accepted and do nothing.
                    foreach (var e in dt.AlterTableDropTableElements.Where(x => x.TableElementType == TableElementType.Column)) Exec($"ALTER TABLE {t} DROP COLUMN {Tr.Q(e.Name.Value)}");
                    SchemaChanged(); Done(f, false, 0); break;
                }
            case DropTableStatement dt:
                foreach (var o in dt.Objects)
                {
                    var t = new Tr(this, f).Table(o);
                    if (!dt.IsIfExists && ColumnTypes(t) == null) throw new TsqlError(3701, $"Cannot drop the table '{Tr.Plain(o)}', because it does not exist or you do not have permission.");
                    Exec("DROP TABLE IF EXISTS " + t); Exec("DELETE FROM __tsql_modules WHERE parent = @p AND type = 'TR'", new() { ["@p"] = Tr.Plain(o) });
                }
                SchemaChanged(); Done(f, false, 0); break;
            case CreateIndexStatement ci:
                {
                    var t = new Tr(this, f).Table(ci.OnName);
                    // Only the key column names are used: ASC or DESC, INCLUDE columns, a filter
                    // and CLUSTERED have no effect.
                    Exec($"CREATE {(ci.Unique ? "UNIQUE " : "")}INDEX IF NOT EXISTS {Tr.Q(ci.Name.Value)} ON {t} ({string.Join(", ", ci.Columns.Select(c => Tr.Q(c.Column.MultiPartIdentifier.Identifiers.Last().Value)))})");
                    Done(f, false, 0); break;
                }
            case DropIndexStatement di:
                foreach (var c in di.DropIndexClauses.OfType<DropIndexClause>()) Exec("DROP INDEX IF EXISTS " + Tr.Q(c.Index.Value));
                Done(f, false, 0); break;
            case ViewStatementBody v:
                {
                    var name = Tr.Plain(v.SchemaObjectName); var tr = new Tr(this, f);
                    var q = tr.With(v.SelectStatement.WithCtesAndXmlNamespaces) + tr.Query(v.SelectStatement.QueryExpression);
                    bool alter = !(v is CreateViewStatement);
                    Exec("DROP VIEW IF EXISTS " + Tr.Q(name));
                    Exec("CREATE VIEW " + Tr.Q(name) + (v.Columns.Count > 0 ? " (" + string.Join(", ", v.Columns.Select(c => Tr.Q(c.Value))) + ")" : "") + " AS " + q, tr.Params.Count > 0 ? null : null);
                    SaveModule(name, "V", null, Text(st, src), alter); SchemaChanged(); Done(f, false, 0); break;
                }
            case ProcedureStatementBody p:
                SaveModule(Tr.Plain(p.ProcedureReference.Name), "P", null, Text(st, src), !(p is CreateProcedureStatement)); Done(f, false, 0); break;
            case FunctionStatementBody fn:
                SaveModule(Tr.Plain(fn.Name), "FN", null, Text(st, src), !(fn is CreateFunctionStatement)); Done(f, false, 0); break;
            case TriggerStatementBody tg:
                SaveModule(Tr.Plain(tg.Name), "TR", Tr.Plain(tg.TriggerObject.Name), Text(st, src), !(tg is CreateTriggerStatement)); Done(f, false, 0); break;
            case DropObjectsStatement dob when dob is DropProcedureStatement or DropFunctionStatement or DropTriggerStatement or DropViewStatement:
                foreach (var o in dob.Objects)
                {
                    var n = Tr.Plain(o);
                    if (Exec("DELETE FROM __tsql_modules WHERE name = @n", new() { ["@n"] = n }) == 0 && !dob.IsIfExists)
                        throw new TsqlError(3701, $"Cannot drop the object '{n}', because it does not exist or you do not have permission.");
                    if (dob is DropViewStatement) Exec("DROP VIEW IF EXISTS " + Tr.Q(n));
                }
                SchemaChanged(); Done(f, false, 0); break;
            case CreateSequenceStatement cs:
                {
                    // Only START WITH and INCREMENT BY are read, each defaulting to 1. MINVALUE,
                    // MAXVALUE, CYCLE and the data type are ignored. SQL Server starts an
                    // ascending sequence that has no START at its type's minimum and enforces the
                    // bounds.
                    long start = 1, incr = 1;
                    foreach (var o in cs.SequenceOptions.OfType<ScalarExpressionSequenceOption>())
                    {
                        var v = Convert.ToInt64(Eval(o.OptionValue, f));
                        if (o.OptionKind == SequenceOptionKind.Start) start = v; else if (o.OptionKind == SequenceOptionKind.Increment) incr = v;
                    }
                    try { Exec("INSERT INTO __tsql_sequences VALUES (@n, @c, @i, @s, @d)", new() { ["@n"] = Tr.Plain(cs.Name), ["@c"] = start - incr, ["@i"] = incr, ["@s"] = start, ["@d"] = Values.Date(DateTime.Now) }); }
                    catch (TsqlError) { throw new TsqlError(2714, $"There is already an object named '{Tr.Plain(cs.Name)}' in the database."); }
                    Srv.Seq(Srv.File(Db), Tr.Plain(cs.Name), null, null); Done(f, false, 0); break;
                }
            case AlterSequenceStatement asq:
                foreach (var o in asq.SequenceOptions.OfType<ScalarExpressionSequenceOption>())
                {
                    var v = Convert.ToInt64(Eval(o.OptionValue, f)); var n = Tr.Plain(asq.Name);
                    if (o.OptionKind == SequenceOptionKind.Restart) { Exec("UPDATE __tsql_sequences SET cur = @v - incr WHERE name = @n", new() { ["@v"] = v, ["@n"] = n }); Srv.Seq(Srv.File(Db), n, null, null); }
                    if (o.OptionKind == SequenceOptionKind.Increment) Exec("UPDATE __tsql_sequences SET incr = @v WHERE name = @n", new() { ["@v"] = v, ["@n"] = n });
                }
                Done(f, false, 0); break;
            case DropSequenceStatement ds: foreach (var o in ds.Objects) { Exec("DELETE FROM __tsql_sequences WHERE name = @n", new() { ["@n"] = Tr.Plain(o) }); Srv.Seq(Srv.File(Db), Tr.Plain(o), null, null); } Done(f, false, 0); break;
            case DeclareVariableStatement dv:
                foreach (var d in dv.Declarations)
                {
                    if (d.DataType is SqlDataTypeReference { SqlDataTypeOption: SqlDataTypeOption.Cursor }) continue;
                    f.Declare(d.VariableName.Value, SqlT.Parse(Tr.TypeName(d.DataType)) ?? SqlT.NVarMax, d.Value == null ? null : Eval(d.Value, f));
                }
                break;
            case DeclareTableVariableStatement tv:
                {
                    // A table variable is a session temp table. It outlives its batch and the
                    // procedure that declared it until the same name is declared again, and a
                    // rollback undoes its rows. In SQL Server a table variable ends with its batch
                    // and is not rolled back.
                    var name = tv.Body.VariableName.Value; Exec("DROP TABLE IF EXISTS temp." + Tr.Q(name));
                    Exec(new Tr(this, f).CreateTable(name, tv.Body.Definition, out _)); f.Declare(name, SqlT.NVarChar); SchemaChanged(); break;
                }
            case SetVariableStatement sv:
                {
                    var v = f.Get(sv.Variable.Name, this);
                    if (sv.AssignmentKind == AssignmentKind.Equals && sv.Expression != null) { v.Value = Values.Store(v.Type, Eval(sv.Expression, f)); break; }
                    var tr = new Tr(this, f); var x = Tr.Compound(sv.AssignmentKind, tr.Expr(new VariableReference { Name = sv.Variable.Name }), tr.Expr(sv.Expression));
                    v.Value = Values.Store(v.Type, Scalar("SELECT " + x, tr.Params)); break;
                }
            case IfStatement i:
                if (Test(i.Predicate, f)) Run(i.ThenStatement, f, src); else if (i.ElseStatement != null) Run(i.ElseStatement, f, src);
                break;
            case WhileStatement w:
                for (int guard = 0; Test(w.Predicate, f); guard++)
                {
                    try { Run(w.Statement, f, src); }
                    catch (LoopSignal l) { if (l.Break) break; }
                }
                break;
            case BeginEndBlockStatement be: Block(be.StatementList.Statements, f, src); break;
            case BreakStatement: throw new LoopSignal(true);
            case ContinueStatement: throw new LoopSignal(false);
            case ReturnStatement r: throw new ReturnSignal(r.Expression == null ? null : Eval(r.Expression, f));
            case TryCatchStatement tc:
                try { Block(tc.TryStatements.Statements, f, src); }
                catch (TsqlError e) { var old = caught; caught = e; try { Block(tc.CatchStatements.Statements, f, src); } finally { caught = old; } }
                break;
            case RaiseErrorStatement re:
                {
                    // A numeric message id gives the text "Error n" instead of the message from
                    // sys.messages. A spec such as %5d or %.3s is replaced by the argument's plain
                    // text, so width and precision have no effect. A severity above 16 is raised
                    // as 16.
                    var msg = Eval(re.FirstParameter, f); var sev = Convert.ToInt32(Eval(re.SecondParameter, f));
                    var text = msg is long n ? $"Error {n}" : Values.Text(msg);
                    var args = re.OptionalParameters.Select(p => Eval(p, f)).ToArray(); int k = 0;
                    text = System.Text.RegularExpressions.Regex.Replace(text ?? "", "%[-+ 0#]*\\d*(\\.\\d+)?[dsiuxX]", m => k < args.Length ? Values.Text(args[k++]) : m.Value);
                    if (sev <= 10) { Out.Error(0, text, 0, f.Proc ?? "", 1, true); break; }
                    throw new TsqlError(msg is long n2 ? (int)n2 : 50000, text, (byte)Math.Min(sev, 16));
                }
            case ThrowStatement th:
                if (th.ErrorNumber == null) throw caught ?? new TsqlError(50000, "THROW");
                throw new TsqlError(Convert.ToInt32(Eval(th.ErrorNumber, f)), Values.Text(Eval(th.Message, f)));
            case PrintStatement pr: Out.Error(0, Values.Text(Eval(pr.Expression, f)) ?? "", 0, f.Proc ?? "", 1, true); break;
            case ExecuteStatement ex: Execute(ex.ExecuteSpecification, ex, f); break;
            case InsertBulkStatement ib: InsertBulk(ib, f); break;
            case BeginTransactionStatement: Begin(); Done(f, false, 0); break;
            case CommitTransactionStatement: Commit(); Done(f, false, 0); break;
            // A named ROLLBACK rolls back the whole transaction, and SAVE TRANSACTION marks
            // nothing, so there are no savepoints to return to as there are in SQL Server.
            case RollbackTransactionStatement rb: if (rb.Name == null || TranCount > 0) Rollback(); Done(f, false, 0); break;
            case SaveTransactionStatement: Done(f, false, 0); break;
            case UseStatement u: Use(u.DatabaseName.Value); Done(f, false, 0); break;
            case CreateDatabaseStatement cd: Srv.Create(cd.DatabaseName.Value); Done(f, false, 0); break;
            case DropDatabaseStatement dd:
                foreach (var d in dd.Databases)
                {
                    if (d.Value.Equals(Db, StringComparison.OrdinalIgnoreCase)) throw new TsqlError(3702, $"Cannot drop database \"{d.Value}\" because it is currently in use.");
                    if (dd.IsIfExists && Srv.DbId(d.Value) == null) continue; Srv.Drop(d.Value);
                }
                Done(f, false, 0); break;
            case AlterDatabaseSetStatement ads:
                {
                    var name = ads.DatabaseName?.Value ?? Db;
                    if (Srv.DbId(name) == null) throw new TsqlError(5011, $"User does not have permission to alter database '{name}', the database does not exist, or the database is not in a state that allows access checks.");
                    foreach (var o in ads.Options)
                    {
                        var k = o.OptionKind.ToString().ToUpperInvariant(); var text = Text(o, src).ToUpperInvariant().Trim();
                        // Only the new state is recorded for sys.databases. USE and queries do not
                        // check it, so a database set OFFLINE or SINGLE_USER stays open to every
                        // session.
                        if (text is "SINGLE_USER" or "MULTI_USER" or "RESTRICTED_USER") Srv.SetState(name, "user_access", text);
                        else if (text is "EMERGENCY" or "ONLINE" or "OFFLINE") Srv.SetState(name, "state", text);
                    }
                    Done(f, false, 0); break;
                }
            // These statements are accepted and do nothing. WAITFOR returns at once; SET
            // IDENTITY_INSERT, SET ROWCOUNT and ALTER COLUMN have no effect; permissions and users
            // are not kept. DBCC CHECKDB reports no errors without checking anything.
            case AlterDatabaseStatement: case DbccStatement: case PredicateSetStatement { Options: not (SetOptions.NoCount or SetOptions.FmtOnly) }:
            case SetCommandStatement: case SetTransactionIsolationLevelStatement: case SetIdentityInsertStatement: case SetRowCountStatement:
            case SecurityStatement: case SecurityStatementBody80: case UserStatement: case DropUserStatement: case AlterLoginStatement:
            case AlterTableAlterColumnStatement: case AlterTableConstraintModificationStatement: case AlterTableTriggerModificationStatement:
            case WaitForStatement: case CheckpointStatement: case SetStatisticsStatement: case UpdateStatisticsStatement: case AlterIndexStatement:
                if (st is DbccStatement dbcc && dbcc.Command == DbccCommand.CheckDB) Out.Error(0, "CHECKDB found 0 allocation errors and 0 consistency errors in database.", 0, "", 1, true);
                Done(f, false, 0); break;
            case CreateLoginStatement cl:
                if (Srv.Logins.ContainsKey(cl.Name.Value)) throw new TsqlError(15025, $"The server principal '{cl.Name.Value}' already exists.");
                Srv.Logins[cl.Name.Value] = (cl.Source as PasswordCreateLoginSource)?.Password is Literal pw ? Values.Text(Eval(pw, f)) : ""; Done(f, false, 0); break;
            case DropLoginStatement dl:
                if (!Srv.Logins.Remove(dl.Name.Value)) throw new TsqlError(15151, $"Cannot drop the login '{dl.Name.Value}', because it does not exist or you do not have permission.");
                Done(f, false, 0); break;
            case PredicateSetStatement ps:
                if (ps.Options.HasFlag(SetOptions.NoCount)) NoCount = ps.IsOn;
                if (ps.Options.HasFlag(SetOptions.FmtOnly)) FmtOnly = ps.IsOn;
                break;
            case BackupDatabaseStatement bk:
                {
                    var name = bk.DatabaseName.Value ?? Values.Text(Eval(bk.DatabaseName.ValueExpression, f));
                    var file = Srv.File(name) ?? throw new TsqlError(911, $"Database '{name}' does not exist.");
                    foreach (var dev in bk.Devices)
                    {
                        // A Windows path names this machine's disk as MONO_IOMAP maps it: the drive letter dropped, '\\' as '/'.
                        var path = Values.Text(Eval(dev.PhysicalDevice, f)).Replace('\\', '/');
                        if (path.Length > 2 && path[1] == ':' && path[2] == '/') path = path[2..];
                        if (Path.GetDirectoryName(path) is string dir && dir != "") Directory.CreateDirectory(dir);
                        // The backup file is a SQLite copy of the database made with VACUUM INTO,
                        // not SQL Server's backup format.
                        if (name.Equals(Db, StringComparison.OrdinalIgnoreCase)) Exec("VACUUM INTO @p", new() { ["@p"] = path + ".tmp" });
                        else { using var o = Server.Open(file); using var cmd = o.CreateCommand(); cmd.CommandText = "VACUUM INTO $p"; cmd.Parameters.AddWithValue("$p", path + ".tmp"); cmd.ExecuteNonQuery(); }
                        System.IO.File.Move(path + ".tmp", path, true);
                    }
                    Out.Error(3014, $"BACKUP DATABASE successfully processed for database '{name}'.", 0, "", 1, true);
                    Done(f, false, 0); break;
                }
            case DeclareCursorStatement dc:
                {
                    var tr = new Tr(this, f); f.Cursors[dc.Name.Value] = (tr.With(dc.CursorDefinition.Select.WithCtesAndXmlNamespaces) + tr.Query(dc.CursorDefinition.Select.QueryExpression), tr, null, 0); break;
                }
            case OpenCursorStatement oc:
                {
                    var c = f.Cursors[oc.Cursor.Name.Value]; f.Cursors[oc.Cursor.Name.Value] = (c.sql, c.tr, Rows(c.sql, c.tr.Params), 0); break;
                }
            case FetchCursorStatement fc:
                {
                    var name = fc.Cursor.Name.Value; var c = f.Cursors[name];
                    if (c.rows == null || c.pos >= c.rows.Count) { f.Vars["@@FETCH_STATUS"] = new Var { Value = -1L }; break; }
                    var row = c.rows[c.pos]; f.Cursors[name] = (c.sql, c.tr, c.rows, c.pos + 1);
                    for (int k = 0; k < fc.IntoVariables.Count; k++) { var v = f.Get(fc.IntoVariables[k].Name, this); v.Value = Values.Store(v.Type, row[k]); }
                    f.Vars["@@FETCH_STATUS"] = new Var { Value = 0L }; break;
                }
            // CLOSE does nothing, so a FETCH after CLOSE still reads the rows kept by OPEN,
            // whereas SQL Server raises an error.
            case CloseCursorStatement: break;
            case DeallocateCursorStatement dc2: f.Cursors.Remove(dc2.Cursor.Name.Value); break;
            // Any statement kind not matched above fails with error 102 instead of running.
            default: throw new TsqlError(102, "The SQL Server stand-in does not support the statement " + st.GetType().Name);
        }
    }

    void Select(SelectStatement s, Frame f)
    {
        var tr = new Tr(this, f);
        if (s.Into != null)
        {
            var name = Tr.Plain(s.Into); var q = tr.With(s.WithCtesAndXmlNamespaces) + tr.Query(s.QueryExpression, true);
            var temp = name.StartsWith("#");
            var cols = Describe($"SELECT * FROM ({q}) LIMIT 0", tr);
            Exec($"CREATE {(temp ? "TEMP " : "")}TABLE {Tr.Q(name)} ({string.Join(", ", cols.Select(c => Tr.Q(c.Item1) + (c.Item2 == null ? "" : " " + c.Item2.Decl() + (c.Item2.Kind == K.NVarChar ? " COLLATE NOCASE" : ""))))})");
            Exec($"INSERT INTO {(temp ? "temp." : "")}{Tr.Q(name)} SELECT * FROM ({q})", tr.Params);
            RowCount = Convert.ToInt64(Scalar($"SELECT count(*) FROM {(temp ? "temp." : "")}{Tr.Q(name)}"));
            SchemaChanged(); Done(f, true, RowCount); return;
        }
        var qs = s.QueryExpression as QuerySpecification;
        if (qs != null && qs.SelectElements.Any(e => e is SelectSetVariable))
        {
            var sql = tr.With(s.WithCtesAndXmlNamespaces) + tr.Query(qs); var rows = Rows(sql, tr.Params);
            var vars = qs.SelectElements.OfType<SelectSetVariable>().ToList();
            foreach (var r in rows) for (int i = 0; i < vars.Count; i++) { var v = f.Get(vars[i].Variable.Name, this); v.Value = Values.Store(v.Type, r[i]); }
            RowCount = rows.Count; return;
        }
        var text = tr.With(s.WithCtesAndXmlNamespaces) + tr.Query(s.QueryExpression, true);
        RowCount = SendQuery(text, tr, f);
    }

    // ---------------- transactions ----------------
    static byte[] Desc(long id) => BitConverter.GetBytes(id);
    /// <summary>
    /// The outermost BEGIN TRANSACTION takes SQLite's write lock on the whole database file at
    /// once. Another session's BEGIN TRANSACTION or write then waits up to the 60-second busy
    /// timeout and fails with 1222. SQL Server locks only the rows and pages it uses.
    /// </summary>
    public void Begin()
    {
        if (TranCount++ > 0) return;
        Exec("BEGIN IMMEDIATE"); TranId = Interlocked.Increment(ref tranSeq);
        Out.EnvChangeBytes(8, Desc(TranId), new byte[0]);
    }
    public void Commit()
    {
        if (TranCount == 0) throw new TsqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        if (--TranCount > 0) return;
        Exec("COMMIT"); Out.EnvChangeBytes(9, new byte[0], Desc(TranId));
    }
    public void Rollback()
    {
        if (TranCount == 0) throw new TsqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        TranCount = 0; try { Exec("ROLLBACK"); } catch (TsqlError) { }
        Out.EnvChangeBytes(10, new byte[0], Desc(TranId));
    }
    /// <summary>
    /// Only an open transaction and the NOCOUNT and FMTONLY settings are reset; the session's temp
    /// tables stay, whereas SQL Server's connection reset drops them.
    /// </summary>
    public void ResetConnection() { if (TranCount > 0) { TranCount = 0; try { Exec("ROLLBACK"); } catch (TsqlError) { } } NoCount = false; FmtOnly = false; }
}
