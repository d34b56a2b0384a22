// Stand-in for the PowerBuilder .NET runtime: the transaction object and embedded SQL (PBSQL) through
// ADO.NET (System.Data.SqlClient). Which database a transaction reaches is a setting, not code: the
// connection string named after its ServerName (gyfront, gyback, lgfront, lgback), or for ODBC the DSN
// of its DBParm ConnectString, or its Database, taken from PBSQL.ConnectionStrings, which starts as the
// <connectionStrings> of the host program's .config file. "{LogID}" and "{LogPass}" in its User ID and
// Password stand for the transaction's LogID and LogPass. Without a connection string Start fails with
// SQLCode -1. The session's end (PBSession.Run) disconnects what is still connected, rolling back.
// A statement's host variables become parameters @p0, @p1 ... between the statement's pieces; the SQL
// text itself is used as written. SQLCode: 0 done, 100 no row, -1 error (SQLDBCode, SQLErrText).
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace Sybase.PowerBuilder
{
    public class PBTransaction : PBPowerObject
    {
        public PBString DBMS { get; set; } = "";
        public PBString Database { get; set; } = "";
        public PBString LogID { get; set; } = "";
        public PBString LogPass { get; set; } = "";
        public PBString ServerName { get; set; } = "";
        public PBString UserID { get; set; } = "";
        public PBString Lock { get; set; } = "";
        public PBString DBParm { get; set; } = "";
        public PBBoolean AutoCommit { get; set; }
        public PBLong SQLCode { get; set; }
        public PBLong SQLDBCode { get; set; }
        public PBString SQLErrText { get; set; } = "";
        internal SqlConnection Connection;
        internal SqlTransaction Tx;
    }
}

namespace Sybase.PowerBuilder.DB
{
    public enum DBFetchDirection { Next }
    /// <summary>An output of a SELECT or FETCH (the values go into the statement's output array).</summary>
    public class DBOutputVarInfo { public DBOutputVarInfo(bool indicator) { } }

    /// <summary>An embedded SQL statement: its pieces around the host variables (none for a FETCH).</summary>
    public class DBStatement
    {
        public readonly string[] Parts;
        public IPBValue[] Inputs;
        public DBStatement(string[] parts, IPBValue[] inputs) { Parts = parts; Inputs = inputs; }
        public DBStatement(DBStatement st, DBOutputVarInfo[] outputs) { Parts = st.Parts; Inputs = st.Inputs; }
        public DBStatement(DBOutputVarInfo[] outputs, DBFetchDirection direction) { }
    }
    /// <summary>A declared procedure (or cursor): Execute runs it, Fetch reads its rows, Close ends it.</summary>
    public class DBProc
    {
        public readonly DBStatement Statement;
        public readonly PBTransaction Transaction;
        public IPBValue[] InputVars { get => Statement.Inputs; set => Statement.Inputs = value; }
        internal List<object[]> Rows; internal int Next;
        public DBProc(string name, string[] parts, IPBValue[] inputs, PBTransaction transaction) { Statement = new DBStatement(parts, inputs); Transaction = transaction; }
    }

    public static class PBSQL
    {
        /// <summary>Connection strings by ServerName, DSN or Database; starts as the program's .config connectionStrings.</summary>
        public static readonly Dictionary<string, string> ConnectionStrings =
            ConfigurationManager.ConnectionStrings.Cast<ConnectionStringSettings>().ToDictionary(c => c.Name, c => c.ConnectionString, StringComparer.OrdinalIgnoreCase);

        static void Result(PBTransaction t, int code, string text = "", int dbcode = 0)
        { t.SQLCode = code; t.SQLErrText = text; t.SQLDBCode = dbcode; }
        static bool Fail(PBTransaction t, Exception e)
        {
            if (!(e is SqlException || e is InvalidOperationException || e is ArgumentException)) return false;
            Result(t, -1, e.Message, (e as SqlException)?.Number ?? -1);
            return true;
        }
        /// <summary>Runs a statement on a connected transaction; database errors become SQLCode -1. False when not connected.</summary>
        static bool OnConnection(PBTransaction t, Action statement)
        {
            if (t.Connection == null) { Result(t, -1, "Transaction not connected"); return false; }
            try { statement(); } catch (Exception e) when (Fail(t, e)) { }
            return true;
        }
        static string Key(PBTransaction t)
        {
            var dsn = Regex.Match(t.DBParm.Value ?? "", @"DSN=([^;']+)", RegexOptions.IgnoreCase);
            return !string.IsNullOrEmpty(t.ServerName.Value) ? t.ServerName.Value : dsn.Success ? dsn.Groups[1].Value : t.Database.Value;
        }

        public static void Start(object rt, PBTransaction t, PBBoolean freeDBLibraries)
        {
            if (t.Connection != null) { Result(t, -1, "Transaction already connected"); return; }
            if (!ConnectionStrings.TryGetValue(Key(t) ?? "", out var cs)) { Result(t, -1, "No database is set up for " + Key(t)); return; }
            try
            {
                var b = new SqlConnectionStringBuilder(cs);
                b.UserID = b.UserID.Replace("{LogID}", t.LogID.Value); b.Password = b.Password.Replace("{LogPass}", t.LogPass.Value);
                var c = new SqlConnection(b.ConnectionString);
                c.Open();
                t.Connection = c; Connected.Add(t);
                if (!(bool)t.AutoCommit) t.Tx = c.BeginTransaction();
                Result(t, 0);
            }
            catch (Exception e) when (Fail(t, e)) { }
        }
        public static void Stop(object rt, PBTransaction t)
        {
            if (!OnConnection(t, () => { t.Tx?.Commit(); Result(t, 0); })) return;
            t.Connection.Dispose(); t.Connection = null; t.Tx = null; Connected.Remove(t);
        }
        /// <summary>The end of the session: what is still connected is disconnected, its transaction rolled back.</summary>
        static readonly HashSet<PBTransaction> Connected = new HashSet<PBTransaction>();
        public static void DisconnectAll()
        {
            foreach (var t in Connected) { t.Connection.Dispose(); t.Connection = null; t.Tx = null; }
            Connected.Clear();
        }
        public static void Commit(object rt, PBTransaction t) => EndTx(t, true);
        public static void Rollback(object rt, PBTransaction t) => EndTx(t, false);
        static void EndTx(PBTransaction t, bool commit) => OnConnection(t, () =>
        {
            if (t.Tx != null) { if (commit) t.Tx.Commit(); else t.Tx.Rollback(); t.Tx = t.Connection.BeginTransaction(); }
            Result(t, 0);
        });

        static SqlCommand Command(PBTransaction t, DBStatement st, IPBValue[] inputs)
        {
            var cmd = new SqlCommand { Connection = t.Connection, Transaction = t.Tx };
            var sql = new StringBuilder(st.Parts[0]);
            inputs = inputs ?? st.Inputs ?? new IPBValue[0];
            for (int i = 1; i < st.Parts.Length; i++)
            {
                sql.Append("@p" + (i - 1)).Append(st.Parts[i]);
                cmd.Parameters.AddWithValue("@p" + (i - 1), i - 1 < inputs.Length ? PBValues.Unwrap(inputs[i - 1]) ?? DBNull.Value : DBNull.Value);
            }
            cmd.CommandText = sql.ToString();
            return cmd;
        }
        static List<object[]> Read(SqlCommand cmd)
        {
            var rows = new List<object[]>();
            using (var r = cmd.ExecuteReader())
                do while (r.Read()) { var row = new object[r.FieldCount]; r.GetValues(row); rows.Add(row); } while (rows.Count == 0 && r.NextResult());
            return rows;
        }
        static void Into(object[] row, PBDataType[] types, IPBValue[] outputs)
        {
            for (int i = 0; i < outputs.Length && i < row.Length; i++) outputs[i] = PBValues.FromObject(row[i], i < types.Length ? types[i] : PBDataType.String);
        }

        /// <summary>SELECT ... INTO: the row goes into outputs (replaced in place); no row gives SQLCode 100, several -1.</summary>
        public static void Select(object rt, DBStatement st, IPBValue[] inputs, IPBValue[] outputs, PBDataType[] types, PBTransaction t) => OnConnection(t, () =>
        {
            var rows = Read(Command(t, st, inputs));
            if (rows.Count == 0) { Result(t, 100); return; }
            if (rows.Count > 1) { Result(t, -1, "Select returned more than one row"); return; }
            Into(rows[0], types, outputs);
            Result(t, 0);
        });
        public static void Insert(object rt, DBStatement st, IPBValue[] inputs, PBTransaction t) => NonQuery(st, inputs, t);
        public static void Update(object rt, DBStatement st, IPBValue[] inputs, PBTransaction t) => NonQuery(st, inputs, t);
        static void NonQuery(DBStatement st, IPBValue[] inputs, PBTransaction t) =>
            OnConnection(t, () => Result(t, Command(t, st, inputs).ExecuteNonQuery() == 0 ? 100 : 0));
        /// <summary>Runs the procedure; its result rows wait for Fetch.</summary>
        public static void Execute(object rt, DBProc p) =>
            OnConnection(p.Transaction, () => { p.Rows = Read(Command(p.Transaction, p.Statement, null)); p.Next = 0; Result(p.Transaction, 0); });
        public static void Fetch(object rt, DBProc p, DBStatement st, PBDataType[] types, IPBValue[] outputs)
        {
            var t = p.Transaction;
            if (p.Rows == null) { Result(t, -1, "Procedure not executed"); return; }
            if (p.Next >= p.Rows.Count) { Result(t, 100); return; }
            Into(p.Rows[p.Next++], types, outputs);
            Result(t, 0);
        }
        public static void Close(object rt, DBProc p) { p.Rows = null; Result(p.Transaction, 0); }
    }
}
