// Stands in for SQL Server's T-SQL front end: splits a batch into statements and rewrites each one into
// PostgreSQL 15 SQL with the same results. A tokenizer plus targeted rewrites, no general T-SQL engine.
//
// Databases and objects
//   - One PostgreSQL database per SQL Server database, named in lower case (master exists from the start).
//   - Identifiers: [x] and "x" become "x" with ASCII letters lowered; plain words are left for PostgreSQL to
//     fold, so names match whatever case they are written in. Owner prefixes are PostgreSQL schemas:
//     dbo. is public., any other owner (shop.SYSTEMINFO) a schema of that name, and each session's
//     search_path is "<login name>", public (login shop finds shop.EMP as EMP).
//   - Result column names are the select list as written: the alias, or the column as written (ID, 有線IP),
//     or no name for an expression (count(*)), as SQL Server names them; * gives the names as CREATE TABLE
//     declared them (kept as column comments where they differ from PostgreSQL's lower-case ones).
// Statements (several in one batch, with or without ;)
//   USE, SET (NOCOUNT honoured, the rest accepted), CREATE/DROP DATABASE, BEGIN/COMMIT/ROLLBACK TRAN[SACTION]
//   (and SqlTransaction's requests), SELECT, INSERT (INTO optional), UPDATE, DELETE (FROM optional),
//   CREATE TABLE (types mapped, trailing comma before ")" dropped), other DDL passed on with the rewrites below.
// Expressions
//   - N'..' -> '..'; the numeral 12. as is; string literals convert to numbers and dates where they meet
//     them ('1' into an int column, '1900/01/01' or '20200101' against a datetime), as does a string
//     parameter (sent to PostgreSQL untyped).
//   - CONVERT(char|varchar[(n)], x, 111) -> tsql_str(x, 111) cast to char(n)/varchar(n) (n defaults to 30,
//     so char is blank-padded to 30): dates as 'yyyy/mm/dd' (tsql.sql), numbers as their digits. Other
//     target types: CAST(x AS type).
//   - count(*) -> int, getdate() -> the time now, DATEDIFF(day, a, b) -> the days from a's date to b's.
//   - x LIKE y -> tsql_fold(x) LIKE tsql_fold(y) ESCAPE '': case-, width- and kana-insensitive as the default
//     collation Japanese_CI_AS (tsql.sql), with no escape character, as in SQL Server.
//   - Types: int, char(n), varchar(n), datetime (timestamp(3)); other names as written.
// Stored procedures
//   EXEC[UTE] proc @a = x, @b = null OUTPUT  ->  SELECT * FROM proc(a => x, b => NULL)
//   EXEC proc x, y                            ->  SELECT * FROM proc(x, y)
//   so a procedure is a PostgreSQL function of the same name (lower case; owner prefix = schema) whose
//   parameters are named as the T-SQL ones without @, e.g. for ENCR_PASSWD:
//     CREATE FUNCTION encr_passwd(psw varchar, encrpsw varchar) RETURNS varchar ...
//   Its result (a value, or the rows of a RETURNS TABLE/SETOF function) is sent as a result set; OUTPUT
//   parameters are passed in like the others and get nothing back.
// Not supported: DECLARE and variables other than the command's parameters, TOP, LIKE's [ ] character
// classes, case-insensitive = (comparisons are exact), T-SQL control flow.
using System.Text;

enum K { Word, QIdent, Str, NStr, Num, Var, Op, LParen, RParen, Comma, Dot, Semi }

sealed class Tok
{
    public K Kind;
    public string Text;   // as written
    public string Val;    // identifier or string value
    public int Pos;
    public int Depth;     // parentheses open around it (a parenthesis itself counts as outside)
    public bool Is(string word) => Kind == K.Word && string.Equals(Text, word, StringComparison.OrdinalIgnoreCase);
    public bool IsIdent => Kind == K.Word || Kind == K.QIdent;
    public override string ToString() => Text;
}

sealed class Stmt
{
    public List<Tok> T = new List<Tok>();
    public int Line;
    public string Kind;   // first word in upper case; CREATEDB, DROPDB for databases
}

sealed class TsqlError : Exception
{
    public int Number; public byte Class, State;
    public TsqlError(int number, byte cls, byte state, string message) : base(message) { Number = number; Class = cls; State = state; }
}

sealed class Translation
{
    public List<string> Post = new List<string>();  // statements run after (COMMENT ON COLUMN: the declared name)
    public string Sql;
    public List<object> Args = new List<object>();
    public Dictionary<string, string> Names = new Dictionary<string, string>();   // PostgreSQL column name -> SQL Server's
    public string KeyOrderOf;   // the table whose primary key orders the rows (a plain scan of one table)
    public const string NoName = " ";
}

static class Translator
{
    static readonly HashSet<string> Starts = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
    { "SELECT", "INSERT", "UPDATE", "DELETE", "USE", "SET", "CREATE", "DROP", "EXEC", "EXECUTE", "BEGIN", "COMMIT", "ROLLBACK" };
    static readonly HashSet<string> ListEnd = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
    { "FROM", "INTO", "WHERE", "GROUP", "HAVING", "ORDER", "UNION", "EXCEPT", "INTERSECT", "FOR" };
    // The words that end a LIKE pattern (as do a comma and a closing parenthesis).
    static readonly HashSet<string> PatternEnd = new HashSet<string>(ListEnd, StringComparer.OrdinalIgnoreCase)
    { "AND", "OR", "ESCAPE", "THEN", "JOIN", "INNER", "LEFT", "RIGHT", "FULL", "CROSS" };
    static readonly HashSet<string> NotAlias = new HashSet<string>(StringComparer.OrdinalIgnoreCase) { "END", "NULL" };

    public static List<Tok> Tokenize(string s)
    {
        var r = new List<Tok>();
        int i = 0, n = s.Length, depth = 0;
        while (i < n)
        {
            char c = s[i];
            int st = i;
            if (char.IsWhiteSpace(c)) { i++; continue; }
            if (c == '-' && i + 1 < n && s[i + 1] == '-') { while (i < n && s[i] != '\n') i++; continue; }
            if (c == '/' && i + 1 < n && s[i + 1] == '*')
            {
                int e = s.IndexOf("*/", i + 2, StringComparison.Ordinal);
                i = e < 0 ? n : e + 2;
                continue;
            }
            K kind;
            string val = null;
            if (c == '[' || c == '"')
            {
                char close = c == '[' ? ']' : '"';
                var sb = new StringBuilder();
                for (i++; i < n; i++)
                {
                    if (s[i] == close) { if (i + 1 < n && s[i + 1] == close) { sb.Append(close); i++; } else break; }
                    else sb.Append(s[i]);
                }
                if (i >= n) throw Syntax(s.Substring(st));
                i++;
                kind = K.QIdent; val = sb.ToString();
            }
            else if (c == '\'' || (c == 'N' || c == 'n') && i + 1 < n && s[i + 1] == '\'')
            {
                kind = c == '\'' ? K.Str : K.NStr;
                if (kind == K.NStr) i++;
                var sb = new StringBuilder();
                for (i++; i < n; i++)
                {
                    if (s[i] == '\'') { if (i + 1 < n && s[i + 1] == '\'') { sb.Append('\''); i++; } else break; }
                    else sb.Append(s[i]);
                }
                if (i >= n) throw new TsqlError(105, 15, 1, $"Unclosed quotation mark after the character string '{sb}'.");
                i++;
                val = sb.ToString();
            }
            else if (char.IsAsciiDigit(c) || c == '.' && i + 1 < n && char.IsAsciiDigit(s[i + 1]))
            {
                while (i < n && char.IsAsciiDigit(s[i])) i++;
                if (i < n && s[i] == '.') { i++; while (i < n && char.IsAsciiDigit(s[i])) i++; }
                if (i + 1 < n && (s[i] == 'e' || s[i] == 'E') && (char.IsAsciiDigit(s[i + 1]) || "+-".Contains(s[i + 1])))
                { i += 2; while (i < n && char.IsAsciiDigit(s[i])) i++; }
                kind = K.Num;
            }
            else if (c == '@' || IsWordChar(c))
            {
                i++;
                while (i < n && (IsWordChar(s[i]) || char.IsAsciiDigit(s[i]) || s[i] == '@' || s[i] == '$')) i++;
                kind = c == '@' ? K.Var : K.Word;
                val = s.Substring(st, i - st);
            }
            else
            {
                i++;
                kind = c switch { '(' => K.LParen, ')' => K.RParen, ',' => K.Comma, '.' => K.Dot, ';' => K.Semi, _ => K.Op };
                if (kind == K.Op && i < n && (s[i] == '=' || s[i] == '>' && c == '<' || (s[i] == '<' || s[i] == '>') && c == '!')) i++;
            }
            if (kind == K.RParen) depth--;
            r.Add(new Tok { Kind = kind, Text = s.Substring(st, i - st), Val = val, Pos = st, Depth = depth });
            if (kind == K.LParen) depth++;
        }
        return r;
    }

    static bool IsWordChar(char c) => char.IsLetter(c) || c == '_' || c == '#' || c > 127 && !char.IsWhiteSpace(c);

    public static TsqlError Syntax(string near) =>
        new TsqlError(102, 15, 1, $"Incorrect syntax near '{near}'.");

    // A batch as statements: a new one starts at ; or at a statement keyword outside parentheses.
    public static List<Stmt> Split(string sql)
    {
        var toks = Tokenize(sql);
        var r = new List<Stmt>();
        Stmt cur = null;
        bool sawSet = false, sawValues = false;
        for (int i = 0; i < toks.Count; i++)
        {
            var t = toks[i];
            if (t.Kind == K.Semi && t.Depth == 0) { cur = null; continue; }
            bool start = cur == null;
            if (!start && t.Depth == 0 && t.Kind == K.Word && Starts.Contains(t.Text))
            {
                var prev = toks[i - 1];
                string first = cur.T[0].Text.ToUpperInvariant();
                start = !((t.Is("DELETE") || t.Is("UPDATE")) && prev.Is("ON")
                    || t.Is("SELECT") && (first == "INSERT" && !sawValues || first == "CREATE" && prev.Is("AS")
                                          || prev.Is("UNION") || prev.Is("ALL") || prev.Is("EXCEPT") || prev.Is("INTERSECT"))
                    || t.Is("SET") && first == "UPDATE" && !sawSet);
                if (t.Is("SET") && first == "UPDATE") sawSet = true;
            }
            if (start)
            {
                cur = new Stmt { Line = 1 + sql.Take(t.Pos).Count(ch => ch == '\n') };
                r.Add(cur);
                sawSet = sawValues = false;
            }
            if (t.Depth == 0 && t.Is("VALUES")) sawValues = true;
            cur.T.Add(t);
        }
        foreach (var s in r)
        {
            s.Kind = s.T[0].Kind == K.Word ? s.T[0].Text.ToUpperInvariant() : "SELECT";
            if (s.T.Count > 1 && s.T[1].Is("DATABASE") && (s.Kind == "CREATE" || s.Kind == "DROP")) s.Kind += "DB";
            if (s.Kind == "EXECUTE") s.Kind = "EXEC";
        }
        return r;
    }

    public static string Ident(string name) => "\"" + LowerAscii(name).Replace("\"", "\"\"") + "\"";
    public static string LowerAscii(string s) => string.Concat(s.Select(ch => ch < 128 ? char.ToLowerInvariant(ch) : ch));

    // The statement in PostgreSQL's SQL, with parameters @name turned into $1, $2... in order of use.
    public static Translation Translate(Stmt st, IDictionary<string, object> pars)
    {
        var x = new Emitter(st.T, pars);
        var T = st.T;
        if (st.Kind == "EXEC") x.Exec();
        else if (st.Kind == "CREATE" && T.Count > 2 && T[1].Is("TABLE")) x.CreateTable();
        else
        {
            int i = 0;
            bool select = st.Kind == "SELECT" && T[0].Is("SELECT");
            if (select) i = x.SelectList();
            else if ((st.Kind == "INSERT" && !T[1].Is("INTO")) || (st.Kind == "DELETE" && !T[1].Is("FROM")))
            {
                x.Word(T[0].Text); x.Word(st.Kind == "INSERT" ? "INTO" : "FROM"); i = 1;
            }
            x.Emit(i, T.Count);
            // Without ORDER BY, SQL Server gives DISTINCT rows sorted and a table's rows in clustered key order.
            var top = T.Skip(i).Where(t => t.Depth == 0).ToList();
            bool joined = top.Any(t => t.Kind == K.Comma || t.Is("JOIN"));
            bool ordered = top.Any(t => t.Kind == K.Word && ListEnd.Contains(t.Text) && !t.Is("FROM") && !t.Is("WHERE"));
            if (select && !ordered && x.Distinct && !x.Star)
                x.Word("ORDER BY " + string.Join(",", Enumerable.Range(1, x.ItemCount)));
            else if (select && !ordered && !joined && !x.Distinct && !x.Aggregate && i + 1 < T.Count && T[i].Is("FROM") && T[i + 1].IsIdent)
                x.Tr.KeyOrderOf = string.Join(".", T.Skip(i + 1).TakeWhile((t, k) => k % 2 == 0 ? t.IsIdent : t.Kind == K.Dot).Where(t => t.IsIdent)
                    .Select(t => (t.Val ?? t.Text).Equals("dbo", StringComparison.OrdinalIgnoreCase) ? "public" : Ident(t.Val ?? t.Text)));
        }
        x.Tr.Sql = x.Out.ToString().Trim();
        return x.Tr;
    }

    sealed class Emitter
    {
        readonly List<Tok> T;
        readonly IDictionary<string, object> pars;
        readonly Dictionary<string, int> used = new Dictionary<string, int>(StringComparer.OrdinalIgnoreCase);
        public readonly StringBuilder Out = new StringBuilder();
        public readonly Translation Tr = new Translation();
        public bool Distinct, Star, Aggregate;   // of the select list
        public int ItemCount;

        readonly int[] at;   // where each token's output starts

        public Emitter(List<Tok> t, IDictionary<string, object> p) { T = t; pars = p; at = Enumerable.Repeat(-1, t.Count).ToArray(); }

        // x [NOT] LIKE y -> tsql_fold(x) [NOT] LIKE tsql_fold(y) ESCAPE '': without regard to case, width or
        // kana, as the default collation Japanese_CI_AS compares, and with no escape character.
        int Like(int i, int b)
        {
            int end = T[i - 1].Is("NOT") ? i - 1 : i, j = end - 1;
            if (T[j].Kind == K.RParen)
            {
                int close = j;
                do j--; while (j >= 0 && T[j].Depth != T[close].Depth);
                if (j > 0 && T[j - 1].Kind == K.Word) j--;
            }
            else while (j >= 2 && T[j - 1].Kind == K.Dot && T[j - 2].IsIdent) j -= 2;
            if (j < 0 || at[j] < 0) { Word("ILIKE"); return i; }
            Out.Insert(end < i ? at[end] : Out.Length, ")");
            Out.Insert(at[j], " tsql_fold(");
            Word("LIKE tsql_fold(");
            // the pattern: up to a comma, a PatternEnd word or a closing parenthesis as deep as LIKE
            int k = i + 1;
            for (int d = T[i].Depth; k < b && T[k].Depth >= d; k++)
                if (T[k].Depth == d && (T[k].Kind == K.Comma || T[k].Kind == K.Word && PatternEnd.Contains(T[k].Text))) break;
            if (k == i + 1) throw Syntax(T[i].Text);
            Emit(i + 1, k);
            Out.Append(')');
            if (!(k < b && T[k].Is("ESCAPE"))) Word("ESCAPE ''");
            return k - 1;
        }

        public void Word(string s)
        {
            if (Out.Length > 0 && Out[^1] != '.' && Out[^1] != '(' && Out[^1] != ' ') Out.Append(' ');
            Out.Append(s);
        }

        // The parenthesis closing T[open]: the next token as deep as it.
        int Match(int open)
        {
            for (int i = open + 1; i < T.Count; i++)
                if (T[i].Depth == T[open].Depth) return i;
            throw Syntax(T[open].Text);
        }

        // [a, b) cut at its top-level commas.
        List<(int, int)> Items(int a, int b)
        {
            var r = new List<(int, int)>();
            int s = a;
            for (int i = a; i < b; i++)
                if (T[i].Kind == K.Comma && T[i].Depth == T[a].Depth) { r.Add((s, i)); s = i + 1; }
            r.Add((s, b));
            return r;
        }

        public void Emit(int a, int b)
        {
            for (int i = a; i < b; i++)
            {
                var t = T[i];
                at[i] = Out.Length;
                bool call = i + 1 < b && T[i + 1].Kind == K.LParen;
                bool owner = i + 1 < b && T[i + 1].Kind == K.Dot && t.IsIdent
                             && (t.Val ?? t.Text).Equals("dbo", StringComparison.OrdinalIgnoreCase);
                switch (t.Kind)
                {
                    case K.Word when owner:
                    case K.QIdent when owner:
                        Word("public"); break;
                    case K.Word when call && t.Is("CONVERT"):
                    {
                        // CONVERT(type, x[, style]); to char or varchar x as SQL Server writes it, tsql_str(x, style)
                        int close = Match(i + 1);
                        var args = Items(i + 2, close);
                        if (args.Count < 2) throw Syntax(")");
                        int ti = args[0].Item1;
                        string type = Type(ref ti, true);
                        Word("CAST(");
                        if (type.StartsWith("char") || type.StartsWith("varchar"))
                        {
                            Word("tsql_str(");
                            Emit(args[1].Item1, args[1].Item2);
                            Out.Append(',');
                            if (args.Count > 2) Emit(args[2].Item1, args[2].Item2); else Word("0");
                            Out.Append(')');
                        }
                        else Emit(args[1].Item1, args[1].Item2);
                        Word("AS " + type + ")");
                        i = close;
                        break;
                    }
                    case K.Word when call && t.Is("COUNT"):
                    {
                        int close = Match(i + 1);
                        Word("CAST(count(");
                        Emit(i + 2, close);
                        Out.Append(") AS integer)");
                        i = close;
                        break;
                    }
                    case K.Word when call && t.Is("DATEDIFF"):
                    {
                        int close = Match(i + 1);
                        var args = Items(i + 2, close);
                        if (args.Count != 3 || !T[args[0].Item1].Is("day")) throw Syntax(t.Text);
                        Word("(CAST(");
                        Emit(args[2].Item1, args[2].Item2);
                        Out.Append(" AS date) - CAST(");
                        Emit(args[1].Item1, args[1].Item2);
                        Out.Append(" AS date))");
                        i = close;
                        break;
                    }
                    case K.Word when call && t.Is("GETDATE"):
                        Word("CAST(clock_timestamp() AS timestamp(3))");
                        i = Match(i + 1);
                        break;
                    case K.Word when t.Is("LIKE"): i = Like(i, b); break;
                    case K.Word: Word(t.Text); break;
                    case K.QIdent: Word(Ident(t.Val)); break;
                    case K.NStr: Word(t.Text.Substring(1)); break;
                    case K.Var: Word(Param(t.Text)); break;
                    case K.Dot: Out.Append('.'); break;
                    case K.LParen: Word("("); break;
                    case K.RParen: Out.Append(')'); break;
                    case K.Comma: Out.Append(','); break;
                    default: Word(t.Text); break;
                }
            }
        }

        string Param(string name)
        {
            if (!pars.TryGetValue(name, out var v)) throw new TsqlError(137, 15, 2, $"Must declare the scalar variable \"{name}\".");
            if (!used.TryGetValue(name, out int n)) { Tr.Args.Add(v); used[name] = n = Tr.Args.Count; }
            return "$" + n;
        }

        // A T-SQL type at T[i] ([int], varchar(25), [varchar](25)...) as PostgreSQL's; i moves past it.
        string Type(ref int i, bool inConvert)
        {
            var t = T[i++];
            string name = (t.Val ?? t.Text).ToLowerInvariant();
            var args = new List<string>();
            if (i < T.Count && T[i].Kind == K.LParen)
            {
                int close = Match(i);
                for (int j = i + 1; j < close; j++) if (T[j].Kind != K.Comma) args.Add(T[j].Text.ToLowerInvariant());
                i = close + 1;
            }
            string len = args.Count > 0 ? args[0] : inConvert ? "30" : "1";
            switch (name)
            {
                case "int": return "integer";
                case "char": return "char(" + len + ")";
                case "varchar": return "varchar(" + len + ")";
                case "datetime": return "timestamp(3)";
                default: return name;
            }
        }

        // The top-level select list with each item named as SQL Server names it; returns where the list ends.
        public int SelectList()
        {
            int i = 1;
            Word("SELECT");
            if (T.Count > 1 && (T[1].Is("DISTINCT") || T[1].Is("ALL"))) { Word(T[1].Text); i = 2; Distinct = T[1].Is("DISTINCT"); }
            int end = i;
            while (end < T.Count && !(T[end].Depth == 0 && T[end].Kind == K.Word && ListEnd.Contains(T[end].Text))) end++;
            bool firstItem = true;
            for (int j = i; j + 1 < end; j++)
                if (T[j + 1].Kind == K.LParen && new[] { "COUNT", "SUM", "MAX", "MIN", "AVG" }.Any(T[j].Is)) Aggregate = true;
            foreach (var (a, b) in Items(i, end))
            {
                ItemCount++;
                if (!firstItem) Out.Append(',');
                firstItem = false;
                if (a == b) throw Syntax(a < T.Count ? T[a].Text : T[^1].Text);
                var last = T[b - 1];
                bool star = last.Kind == K.Op && last.Text == "*";
                int exprEnd = b;
                string name = null;
                bool word = (last.IsIdent || last.Kind == K.Str) && !(last.Kind == K.Word && NotAlias.Contains(last.Text));
                if (!star && b - a > 1 && word
                    && T[b - 2].Kind is K.Word or K.QIdent or K.RParen or K.Str or K.NStr or K.Num)
                {
                    name = last.Val ?? last.Text;
                    exprEnd = T[b - 2].Is("AS") ? b - 2 : b - 1;
                }
                else if (!star && word && last.IsIdent && Enumerable.Range(a, b - a).All(j => (j - a) % 2 == 0 ? T[j].IsIdent : T[j].Kind == K.Dot))
                    name = last.Val ?? last.Text;
                Emit(a, exprEnd);
                Star |= star;
                if (star) continue;
                string pgName = name == null ? Translation.NoName : LowerAscii(name);
                Tr.Names.TryAdd(pgName, name ?? "");
                Word("AS \"" + pgName.Replace("\"", "\"\"") + "\"");
            }
            return end;
        }

        // EXEC proc @a = x, @b = y OUTPUT -> SELECT * FROM proc(a => x, b => y)
        public void Exec()
        {
            if (T.Count < 2) throw Syntax(T[^1].Text);
            Word("SELECT * FROM");
            int n = 2;
            while (n + 1 < T.Count && T[n].Kind == K.Dot && T[n + 1].IsIdent) n += 2;
            Emit(1, n);
            Out.Append('(');
            bool first = true;
            foreach (var (a0, b0) in n < T.Count ? Items(n, T.Count) : new List<(int, int)>())
            {
                int a = a0, b = b0;
                if (b > a && T[b - 1].Is("OUTPUT")) b--;
                if (a == b) throw Syntax(",");
                if (!first) Out.Append(',');
                first = false;
                if (b - a > 2 && T[a].Kind == K.Var && T[a + 1].Text == "=")
                {
                    Word(Ident(T[a].Text.Substring(1)) + " =>");
                    a += 2;
                }
                Emit(a, b);
            }
            Out.Append(')');
        }

        // CREATE TABLE name (column type constraints..., [trailing comma])
        public void CreateTable()
        {
            int i = 2;
            while (i < T.Count && (T[i].IsIdent || T[i].Kind == K.Dot)) i++;
            if (i >= T.Count || T[i].Kind != K.LParen) throw Syntax(i < T.Count ? T[i].Text : T[^1].Text);
            Word("CREATE TABLE");
            int at = Out.Length;
            Emit(2, i);
            string table = Out.ToString(at, Out.Length - at).Trim();
            int close = Match(i);
            Word("(");
            bool first = true;
            foreach (var (a, b) in Items(i + 1, close))
            {
                if (a == b) continue;
                if (!first) Out.Append(',');
                first = false;
                var t = T[a];
                Emit(a, a + 1);
                string col = t.Val ?? t.Text;
                if (col.Any(char.IsAsciiLetterUpper))
                    Tr.Post.Add($"COMMENT ON COLUMN {table}.{Ident(col)} IS '{col.Replace("'", "''")}'");
                int j = a + 1;
                if (j >= b) throw Syntax(t.Text);
                Word(Type(ref j, false));
                Emit(j, b);
            }
            Out.Append(')');
        }
    }
}
