// Stands in for one SQL Server session: a TDS connection with its login, current database, transaction and
// its own PostgreSQL session (kept for the life of the connection); runs SQL batches, sp_executesql RPCs and
// transaction-manager requests, and answers with SQL Server's tokens and error numbers.
using System.Collections.Concurrent;
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;
using Npgsql;
using NpgsqlTypes;

/// <summary>
/// Serves one TDS connection. Run answers PRELOGIN and LOGIN7, opens the login's database through
/// Connect, then loops: each SQL batch, RPC and transaction-manager message is dispatched, and the
/// tokens collected in a fresh TokenWriter are sent back. Each database is a PostgreSQL database
/// with the lower-cased name, and Connect loads tsql.sql into it once, recorded in the shared Ready
/// set. Other statements are translated and run on the session's own PostgreSQL connection, and Map
/// turns their errors into SQL Server numbers.
/// </summary>
sealed class Session
{
    public static string PgHost, PgPort;
    static readonly ConcurrentDictionary<Session, bool> All = new ConcurrentDictionary<Session, bool>();
    static readonly HashSet<string> Ready = new HashSet<string>();   // databases holding tsql.sql's functions
    // Errors after which SQL Server goes on with the rest of the batch; any other error ends it.
    static readonly HashSet<int> StatementLevel = new HashSet<int> { 2627, 2601, 515, 8152, 547, 1801, 3701, 3702, 3708, 2714, 3902, 3903, 226 };
    static readonly HashSet<int> Terminates = new HashSet<int> { 2627, 2601, 515, 8152, 547 };
    static readonly HashSet<string> Keywords = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
    { "select", "from", "where", "and", "or", "order", "group", "by", "values", "into", "set", "on", "join", "left", "right",
      "inner", "outer", "as", "table", "create", "insert", "update", "delete", "is", "not", "null", "like", "between", "primary", "key" };

    readonly TdsStream io;
    NpgsqlConnection pg;
    string db, pgDb, loginDb, user;
    int tranCount;
    long tranId;
    bool noCount;
    volatile bool dbGone;
    TokenWriter tw;

    public Session(Stream s) { io = new TdsStream(s); }

    static void Log(string s) => Console.Error.WriteLine($"{DateTime.Now:HH:mm:ss.fff} {s}");

    static NpgsqlConnection Open(string database)
    {
        var b = new NpgsqlConnectionStringBuilder
        {
            Host = PgHost, Port = int.Parse(PgPort), Username = "postgres", Database = database,
            Pooling = false, IncludeErrorDetail = true, CommandTimeout = 0
        };
        var c = new NpgsqlConnection(b.ConnectionString);
        c.Open();
        return c;
    }

    static bool Exists(string pgName)
    {
        using var c = Open("postgres");
        using var cmd = new NpgsqlCommand("SELECT 1 FROM pg_database WHERE datname = $1", c) { Parameters = { new NpgsqlParameter { Value = pgName } } };
        return cmd.ExecuteScalar() != null;
    }

    static void Admin(string sql)
    {
        using var c = Open("postgres");
        using var cmd = new NpgsqlCommand(sql, c);
        cmd.ExecuteNonQuery();
    }

    static void CreatePgDatabase(string pgName) =>
        Admin($"CREATE DATABASE {Translator.Ident(pgName)} TEMPLATE template0 ENCODING 'UTF8' LC_COLLATE 'C.UTF-8' LC_CTYPE 'C.UTF-8'");

    public static void EnsureMaster()
    {
        if (!Exists("master")) CreatePgDatabase("master");
    }

    void Pg(string sql)
    {
        using var cmd = new NpgsqlCommand(sql, pg);
        cmd.ExecuteNonQuery();
    }

    // Makes name the current database, on a PostgreSQL session of its own.
    void Connect(string name)
    {
        string pgName = Translator.LowerAscii(name);
        if (!Exists(pgName))
            throw new TsqlError(911, 16, 1, $"Database '{name}' does not exist. Make sure that the name is entered correctly.");
        var c = Open(pgName);
        lock (Ready)
            if (!Ready.Contains(pgName))
            {
                using var cmd = new NpgsqlCommand(File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "tsql.sql")), c);
                cmd.ExecuteNonQuery();
                Ready.Add(pgName);
            }
        using (var cmd = new NpgsqlCommand("SELECT set_config('search_path', quote_ident($1) || ', public', false)", c)
               { Parameters = { new() { Value = Translator.LowerAscii(user) } } })
            cmd.ExecuteNonQuery();
        pg?.Dispose();
        pg = c;
        db = name;
        pgDb = pgName;
        tranCount = 0;
    }

    public void Run()
    {
        All[this] = true;
        try
        {
            var m = io.Read();
            if (m?.Type == 0x12) { io.Send(4, TdsReader.PreLoginResponse()); m = io.Read(); }
            if (m?.Type != 0x10) return;
            var d = m.Value.Data;
            // Only the user name and database are read from LOGIN7, so any user gets in without a
            // password check, whereas SQL Server authenticates the login and refuses it with
            // 18456.
            user = TdsReader.Login7Field(d, 40);
            loginDb = TdsReader.Login7Field(d, 68);
            if (loginDb == "") loginDb = "master";
            tw = new TokenWriter();
            try { Connect(loginDb); }
            catch (TsqlError)
            {
                tw.Message(4060, 1, 11, $"Cannot open database \"{loginDb}\" requested by the login. The login failed.", 1);
                tw.Message(18456, 1, 14, $"Login failed for user '{user}'.", 1);
                tw.DoneToken(TokenWriter.Done, TokenWriter.Error, 0, 0);
                io.Send(4, tw.ToArray());
                return;
            }
            Log($"login {user} database {db}");
            tw.EnvChange(1, db, "master");
            tw.Message(5701, 2, 0, $"Changed database context to '{db}'.", 1);
            tw.EnvChange(7, TokenWriter.Collation, Array.Empty<byte>());
            tw.EnvChange(2, "us_english", "");
            tw.Message(5703, 1, 0, "Changed language setting to us_english.", 1);
            tw.LoginAck();
            int size = Math.Clamp(BitConverter.ToInt32(d, 8), 512, 32767);
            tw.EnvChange(4, size.ToString(), "4096");
            tw.DoneToken(TokenWriter.Done, 0, 0, 0);
            io.Send(4, tw.ToArray());
            io.PacketSize = size;

            while ((m = io.Read()) != null)
            {
                var (type, status, data) = m.Value;
                tw = new TokenWriter();
                // ATTENTION: Mono's client sends it once it has the answer to the request it cancels; this
                // acknowledges it.
                if (type == 6) { tw.DoneToken(TokenWriter.Done, TokenWriter.Attn, 0, 0); io.Send(4, tw.ToArray()); continue; }
                try
                {
                    if ((status & 0x18) != 0 || dbGone) Reset();
                    int at = TdsReader.SkipAllHeaders(data);
                    if (type == 1) Batch(Encoding.Unicode.GetString(data, at, data.Length - at), new Dictionary<string, object>(), false);
                    else if (type == 3) Rpc(data);
                    else if (type == 14) Transaction(data);
                    else tw.DoneToken(TokenWriter.Done, 0, 0, 0);
                }
                catch (Exception e) when (e is not IOException)
                {
                    Log("error: " + e);
                    var t = e as TsqlError;
                    tw = new TokenWriter();
                    tw.Message(t?.Number ?? 50000, t?.State ?? 1, t?.Class ?? 16, e.Message, 1);
                    tw.DoneToken(TokenWriter.Done, TokenWriter.Error, 0, 0);
                }
                io.Send(4, tw.ToArray());
            }
        }
        catch (Exception e)
        {
            if (e is not IOException) Log("connection ended: " + e);
        }
        finally
        {
            All.TryRemove(this, out _);
            pg?.Dispose();
        }
    }

    // A pooled connection handed out again: the login's database, no transaction, default options.
    void Reset()
    {
        noCount = false;
        if (dbGone || pg.FullState != System.Data.ConnectionState.Open)
        {
            dbGone = false;
            Connect(Exists(Translator.LowerAscii(loginDb)) ? loginDb : "master");
            return;
        }
        if (tranCount > 0) { Pg("ROLLBACK"); tranCount = 0; }
        if (!db.Equals(loginDb, StringComparison.OrdinalIgnoreCase)) Connect(loginDb);
    }

    // sp_executesql: the statement, the parameters' declarations, the parameters (a command with parameters).
    void Rpc(byte[] data)
    {
        var (proc, ps) = TdsReader.Rpc(data);
        // Only sp_executesql is run here, and any other procedure name or id gets error 2812,
        // whereas SQL Server runs the named stored procedure.
        if (proc != "sp_executesql") throw new TsqlError(2812, 16, 62, $"Could not find stored procedure '{proc}'.");
        string sql = ps.Count > 0 ? ps[0].Value as string : null;
        if (sql == null) throw new InvalidOperationException("sp_executesql without a statement");
        var pars = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        foreach (var (name, value) in ps.Skip(2)) pars[name] = value;
        Batch(sql, pars, true);
    }

    // TM_BEGIN_XACT 5, TM_COMMIT_XACT 7, TM_ROLLBACK_XACT 8 (SqlTransaction); an error is answered by Run.
    void Transaction(byte[] data)
    {
        int request = BitConverter.ToUInt16(data, TdsReader.SkipAllHeaders(data));
        if (request == 5) Begin();
        else if (request == 7) Commit();
        else if (request == 8) Rollback();
        // Other requests, such as save or promote, get a plain DONE and change nothing, whereas
        // SQL Server acts on them.
        tw.DoneToken(TokenWriter.Done, 0, 0, 0);
    }

    void Begin()
    {
        if (tranCount++ > 0) return;
        Pg("BEGIN");
        tw.EnvChange(8, BitConverter.GetBytes(++tranId), Array.Empty<byte>());
    }

    void Commit()
    {
        if (tranCount == 0) throw new TsqlError(3902, 16, 1, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        if (--tranCount > 0) return;
        Pg("COMMIT");
        tw.EnvChange(9, Array.Empty<byte>(), BitConverter.GetBytes(tranId));
    }

    void Rollback()
    {
        if (tranCount == 0) throw new TsqlError(3903, 16, 1, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        tranCount = 0;
        Pg("ROLLBACK");
        tw.EnvChange(10, Array.Empty<byte>(), BitConverter.GetBytes(tranId));
    }

    void Batch(string sql, IDictionary<string, object> pars, bool rpc)
    {
        byte done = rpc ? TokenWriter.DoneInProc : TokenWriter.Done;
        bool failed = false;
        List<Stmt> stmts;
        try { stmts = Translator.Split(sql); }
        catch (TsqlError e) { stmts = new List<Stmt>(); Fail(e, null, done); failed = true; }
        foreach (var st in stmts)
        {
            try { Statement(st, pars, done); }
            catch (Exception e) when (e is TsqlError || e is PostgresException)
            {
                var err = e as TsqlError ?? Map((PostgresException)e, st);
                Log($"error {err.Number} in: {string.Join(" ", st.T)}\n  {e.Message}");
                Fail(err, st, done);
                failed = true;
                if (!StatementLevel.Contains(err.Number)) break;
            }
        }
        if (rpc)
        {
            if (!failed) tw.ReturnStatus(0);
            tw.DoneToken(TokenWriter.DoneProc, failed ? TokenWriter.Error : (ushort)0, 0, 0);
        }
        else if (tw.LastDone < 0) tw.DoneToken(TokenWriter.Done, 0, 0, 0);
        else tw.EndBatch();
    }

    void Fail(TsqlError e, Stmt st, byte done)
    {
        tw.Message(e.Number, e.State, e.Class, e.Message, st?.Line ?? 1);
        if (Terminates.Contains(e.Number)) tw.Message(3621, 0, 0, "The statement has been terminated.", st?.Line ?? 1);
        tw.DoneToken(done, TokenWriter.More | TokenWriter.Error, 0, 0);
    }

    static string Name(Stmt st, int i)
    {
        if (i >= st.T.Count || !st.T[i].IsIdent) throw Translator.Syntax(st.T[Math.Min(i, st.T.Count) - 1].Text);
        return st.T[i].Val ?? st.T[i].Text;
    }

    void Statement(Stmt st, IDictionary<string, object> pars, byte done)
    {
        var T = st.T;
        switch (st.Kind)
        {
            case "USE":
            {
                string old = db;
                Connect(Name(st, 1));
                tw.EnvChange(1, db, old);
                tw.Message(5701, 1, 0, $"Changed database context to '{db}'.", st.Line);
                break;
            }
            case "SET":
                if (T.Count > 1 && T[1].Kind == K.Var) throw new TsqlError(137, 15, 1, $"Must declare the scalar variable \"{T[1].Text}\".");
                // Only SET NOCOUNT takes effect here, and every other SET option is accepted and
                // ignored, whereas SQL Server applies it to the session.
                if (T.Count > 2 && T[1].Is("NOCOUNT")) noCount = T[2].Is("ON");
                break;
            case "CREATEDB":
            {
                string name = Name(st, 2), pgName = Translator.LowerAscii(name);
                if (tranCount > 0) throw new TsqlError(226, 16, 6, "CREATE DATABASE statement not allowed within multi-statement transaction.");
                if (Exists(pgName)) throw new TsqlError(1801, 16, 3, $"Database '{name}' already exists. Choose a different database name.");
                CreatePgDatabase(pgName);
                break;
            }
            case "DROPDB":
            {
                bool ifExists = T.Count > 3 && T[2].Is("IF") && T[3].Is("EXISTS");
                string name = Name(st, ifExists ? 4 : 2), pgName = Translator.LowerAscii(name);
                if (pgName == "master") throw new TsqlError(3708, 16, 1, $"Cannot drop the database '{name}' because it is a system database.");
                if (!Exists(pgName))
                {
                    if (ifExists) break;
                    throw new TsqlError(3701, 11, 1, $"Cannot drop the database '{name}', because it does not exist or you do not have permission.");
                }
                if (pgName == pgDb) throw new TsqlError(3702, 16, 4, $"Cannot drop database \"{name}\" because it is currently in use.");
                // Only this session's own database is refused with 3702, whereas SQL Server
                // refuses to drop a database that any session is using. Here, other sessions on it
                // are cut off by WITH (FORCE) and moved to their login database, or master, at
                // their next request.
                foreach (var s in All.Keys) if (s.pgDb == pgName) s.dbGone = true;
                Admin($"DROP DATABASE {Translator.Ident(pgName)} WITH (FORCE)");
                lock (Ready) Ready.Remove(pgName);
                break;
            }
            case "BEGIN":
                if (T.Count < 2 || !(T[1].Is("TRAN") || T[1].Is("TRANSACTION"))) throw Translator.Syntax(T[0].Text);
                Begin();
                break;
            case "COMMIT": Commit(); break;
            case "ROLLBACK": Rollback(); break;
            default:
                Query(st, pars, done);
                return;
        }
        tw.DoneToken(done, TokenWriter.More, 0, 0);
    }

    void Query(Stmt st, IDictionary<string, object> pars, byte done)
    {
        var tr = Translator.Translate(st, pars);
        bool savepoint = tranCount > 0;   // a failed statement leaves the transaction usable, as in SQL Server
        if (savepoint) Pg("SAVEPOINT tsql_statement");
        try
        {
            if (tr.KeyOrderOf != null)
            {
                using var k = new NpgsqlCommand("SELECT string_agg(quote_ident(a.attname), ',' ORDER BY array_position(i.indkey::int2[], a.attnum)) FROM pg_index i " +
                    "JOIN pg_attribute a ON a.attrelid = i.indrelid AND a.attnum = ANY(i.indkey) WHERE i.indisprimary AND i.indrelid = to_regclass($1)", pg)
                { Parameters = { new() { Value = tr.KeyOrderOf } } };
                if (k.ExecuteScalar() is string key) tr.Sql += " ORDER BY " + key;
            }
            using var cmd = new NpgsqlCommand(tr.Sql, pg);
            foreach (var a in tr.Args) cmd.Parameters.Add(Parameter(a));
            ushort cur = st.Kind switch { "SELECT" => 0xC1, "INSERT" => 0xC3, "DELETE" => 0xC4, "UPDATE" => 0xC5, _ => 0 };
            long count;
            List<Col> cols = null;
            List<object[]> rows = null;
            var declared = new List<(int Col, uint Table, short Attnum)>();
            using (var r = cmd.ExecuteReader())
            {
                // Every row is read into memory before any token is written, whereas SQL Server
                // streams rows as it produces them.
                if (r.FieldCount > 0) { (cols, rows) = Result(r, tr.Names, declared); count = rows.Count; cur = 0xC1; }
                else count = r.RecordsAffected;
            }
            foreach (var post in tr.Post) Pg(post);
            foreach (var (i, table, attnum) in declared)
            {
                using var c = new NpgsqlCommand("SELECT col_description($1, $2)", pg) { Parameters = { new() { Value = table, NpgsqlDbType = NpgsqlDbType.Oid }, new() { Value = (int)attnum } } };
                if (c.ExecuteScalar() is string name) cols[i].Name = name;
            }
            if (cols != null)
            {
                tw.ColMetadata(cols);
                foreach (var row in rows) tw.Row(cols, row);
            }
            if (savepoint) Pg("RELEASE SAVEPOINT tsql_statement");
            bool counted = cur != 0 && !noCount;
            tw.DoneToken(done, (ushort)(TokenWriter.More | (counted ? TokenWriter.Count : 0)), cur, counted ? count : 0);
        }
        catch
        {
            if (savepoint) { Pg("ROLLBACK TO SAVEPOINT tsql_statement"); Pg("RELEASE SAVEPOINT tsql_statement"); }
            throw;
        }
    }

    // Strings go untyped, so that PostgreSQL converts them to the number or date they meet, as SQL Server does.
    static NpgsqlParameter Parameter(object v) => v switch
    {
        null => new NpgsqlParameter { Value = DBNull.Value, NpgsqlDbType = NpgsqlDbType.Unknown },
        string s => new NpgsqlParameter { Value = s, NpgsqlDbType = NpgsqlDbType.Unknown },
        DateTime t => new NpgsqlParameter { Value = DateTime.SpecifyKind(t, DateTimeKind.Unspecified), NpgsqlDbType = NpgsqlDbType.Timestamp },
        _ => new NpgsqlParameter { Value = v },
    };

    // The rows and their columns as SQL Server describes them; declared gets the columns of * whose
    // CREATE TABLE name may differ in case.
    static (List<Col>, List<object[]>) Result(NpgsqlDataReader r, Dictionary<string, string> names, List<(int, uint, short)> declared)
    {
        int n = r.FieldCount;
        var schema = r.GetColumnSchema();
        var rows = new List<object[]>();
        while (r.Read())
        {
            var row = new object[n];
            r.GetValues(row);
            rows.Add(row);
        }
        var cols = new List<Col>();
        for (int i = 0; i < n; i++)
        {
            var m = Regex.Match(r.GetDataTypeName(i), @"^([^(]*)(?:\((\d+)(?:,\s*(\d+))?\))?(.*)$");
            string type = (m.Groups[1].Value + m.Groups[4].Value).Trim();
            int? a1 = m.Groups[2].Success ? int.Parse(m.Groups[2].Value) : null, a2 = m.Groups[3].Success ? int.Parse(m.Groups[3].Value) : null;
            var c = new Col { Name = names.TryGetValue(r.GetName(i), out var nm) ? nm : r.GetName(i) };
            if (nm == null && schema[i].TableOID != 0 && c.Name.Any(char.IsAsciiLetterLower))
                declared.Add((i, schema[i].TableOID, schema[i].ColumnAttributeNumber ?? 0));
            int k = i;
            switch (type)
            {
                case "smallint": c.Type = 0x26; c.Len = 2; break;
                case "integer": c.Type = 0x26; c.Len = 4; break;
                case "bigint": c.Type = 0x26; c.Len = 8; break;
                case "boolean": c.Type = 0x68; c.Len = 1; break;
                case "real": c.Type = 0x6D; c.Len = 4; break;
                case "double precision": c.Type = 0x6D; c.Len = 8; break;
                case "numeric":
                    c.Type = 0x6A;
                    c.Prec = (byte)Math.Min(a1 ?? 38, 38);
                    c.Scale = (byte)(a2 ?? rows.Select(x => x[k] is decimal v ? (decimal.GetBits(v)[3] >> 16) & 0xFF : 0).DefaultIfEmpty(0).Max());
                    break;
                default:
                    if (type.StartsWith("timestamp") || type == "date") { c.Type = 0x6F; c.Len = 8; break; }
                    foreach (var row in rows)
                        if (row[k] is not (string or DBNull)) row[k] = Convert.ToString(row[k], CultureInfo.InvariantCulture);
                    int len = a1 ?? Math.Max(1, rows.Select(x => (x[k] as string)?.Length ?? 0).DefaultIfEmpty(0).Max());
                    c.Type = type == "character" && len <= 4000 ? (byte)0xEF : (byte)0xE7;
                    c.Len = len <= 4000 ? len * 2 : 0xFFFF;
                    break;
            }
            cols.Add(c);
        }
        return (cols, rows);
    }

    // PostgreSQL's error as SQL Server reports it.
    TsqlError Map(PostgresException e, Stmt st)
    {
        string verb = st.Kind is "INSERT" or "UPDATE" or "DELETE" ? st.Kind : "INSERT";
        string owner = e.SchemaName is null or "public" ? "dbo" : e.SchemaName;
        switch (e.SqlState)
        {
            case "23505":
            {
                string key = Regex.Match(e.Detail ?? "", @"\)=\((.*)\) already exists").Groups[1].Value;
                string kind = e.ConstraintName?.EndsWith("_pkey") == true ? "PRIMARY KEY" : "UNIQUE KEY";
                return new TsqlError(2627, 14, 1, $"Violation of {kind} constraint '{e.ConstraintName}'. Cannot insert duplicate key in object '{owner}.{Written(st, e.TableName, false)}'. The duplicate key value is ({key}).");
            }
            case "23502":
                return new TsqlError(515, 16, 2, $"Cannot insert the value NULL into column '{Written(st, e.ColumnName, false)}', table '{db}.{owner}.{Written(st, e.TableName, false)}'; column does not allow nulls. {verb} fails.");
            case "22001": return new TsqlError(8152, 16, 14, "String or binary data would be truncated.");
            case "23503":
                return new TsqlError(547, 16, 0, $"The {verb} statement conflicted with the FOREIGN KEY constraint \"{e.ConstraintName}\". The conflict occurred in database \"{db}\", table \"{owner}.{e.TableName}\".");
            case "42P01":
                return new TsqlError(208, 16, 1, $"Invalid object name '{Written(st, Quoted(e.MessageText), true)}'.");
            case "42703":
                return new TsqlError(207, 16, 1, $"Invalid column name '{Written(st, Regex.Match(e.MessageText, @"column (.*) does not exist").Groups[1].Value.Trim('"').Split('.')[^1].Trim('"'), false)}'.");
            case "42P07": return new TsqlError(2714, 16, 6, $"There is already an object named '{Written(st, Quoted(e.MessageText), false)}' in the database.");
            case "42601":
            {
                string near = e.MessageText.Contains("end of input") ? st.T[^1].Text : Quoted(e.MessageText);
                return Keywords.Contains(near)
                    ? new TsqlError(156, 15, 1, $"Incorrect syntax near the keyword '{near}'.")
                    : new TsqlError(102, 15, 1, $"Incorrect syntax near '{near}'.");
            }
            case "22P02":
            {
                var m = Regex.Match(e.MessageText, "type (.*): \"(.*)\"");
                string type = m.Groups[1].Value switch { "integer" => "int", "double precision" => "float", var t => t };
                return new TsqlError(245, 16, 1, $"Conversion failed when converting the varchar value '{m.Groups[2].Value}' to data type {type}.");
            }
            case "22007": return new TsqlError(241, 16, 1, "Conversion failed when converting date and/or time from character string.");
            case "22008": return new TsqlError(242, 16, 3, "The conversion of a varchar data type to a datetime data type resulted in an out-of-range value.");
            case "22003": return new TsqlError(8115, 16, 2, "Arithmetic overflow error converting expression to data type " + (e.MessageText.Contains("integer") ? "int." : "numeric."));
            case "22012": return new TsqlError(8134, 16, 1, "Divide by zero error encountered.");
            case "42883" when st.Kind == "EXEC":
                return new TsqlError(2812, 16, 62, $"Could not find stored procedure '{string.Join("", st.T.Skip(1).TakeWhile(t => t.IsIdent || t.Kind == K.Dot).Select(t => t.Val ?? t.Text))}'.");
            case "42883" when e.MessageText.StartsWith("function "):
                return new TsqlError(195, 15, 10, $"'{Regex.Match(e.MessageText, @"function (\w+)").Groups[1].Value}' is not a recognized built-in function name.");
            // An unmapped PostgreSQL error becomes error 50000 carrying PostgreSQL's own text,
            // where SQL Server would report its own numbered message.
            default: return new TsqlError(50000, 16, 1, e.MessageText);
        }
    }

    static string Quoted(string s) => Regex.Match(s, "\"([^\"]*)\"").Groups[1].Value;

    // A name PostgreSQL reports (lower case) as the statement wrote it; with its owner prefix if qualified.
    static string Written(Stmt st, string pgName, bool qualified)
    {
        if (string.IsNullOrEmpty(pgName)) return pgName;
        string last = pgName.Split('.')[^1];
        var T = st.T;
        for (int i = 0; i < T.Count; i++)
        {
            if (!T[i].IsIdent || Translator.LowerAscii(T[i].Val ?? T[i].Text) != last) continue;
            int a = i;
            while (qualified && a >= 2 && T[a - 1].Kind == K.Dot && T[a - 2].IsIdent) a -= 2;
            return string.Concat(T.Skip(a).Take(i - a + 1).Select(t => t.Val ?? t.Text));
        }
        return pgName;
    }
}
