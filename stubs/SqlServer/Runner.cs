// SQL Server stand-in: runs T-SQL batches and stored procedures on SQLite (Mono.Data.Sqlite).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using Mono.Data.Sqlite;

namespace SqlServerStandIn
{
    public class SqlError : Exception
    {
        public int Number;
        public SqlError(string m, int n = 50000) : base(m) { Number = n; }
    }

    public enum CK { TinyInt, SmallInt, Int, BigInt, Bit, Float, Decimal, DateTime, Guid, NVarChar, Binary }

    public class Col
    {
        public string Name; public CK Kind; public int Prec = 38, Scale; public bool Max;
        public static Col FromDecl(string name, string decl)
        {
            var c = new Col { Name = name };
            string d = (decl ?? "").ToLowerInvariant().Trim();
            string b = d.Split('(')[0].Trim();
            switch (b)
            {
                case "tinyint": c.Kind = CK.TinyInt; break;
                case "smallint": c.Kind = CK.SmallInt; break;
                case "int": case "integer": c.Kind = CK.Int; break;
                case "bigint": c.Kind = CK.BigInt; break;
                case "bit": c.Kind = CK.Bit; break;
                case "float": case "real": case "double": c.Kind = CK.Float; break;
                case "money": c.Kind = CK.Decimal; c.Prec = 19; c.Scale = 4; break;
                case "smallmoney": c.Kind = CK.Decimal; c.Prec = 10; c.Scale = 4; break;
                case "decimal": case "numeric":
                    c.Kind = CK.Decimal; c.Prec = 18; c.Scale = 0;
                    var ps = d.Contains("(") ? d.Substring(d.IndexOf('(') + 1).TrimEnd(')').Split(',') : new string[0];
                    if (ps.Length > 0) int.TryParse(ps[0], out c.Prec);
                    if (ps.Length > 1) int.TryParse(ps[1], out c.Scale);
                    break;
                case "datetime": case "smalldatetime": case "datetime2": case "date": case "datetimeoffset": c.Kind = CK.DateTime; break;
                case "uniqueidentifier": c.Kind = CK.Guid; break;
                case "varbinary": case "binary": case "image": case "timestamp": case "rowversion": case "blob": c.Kind = CK.Binary; c.Max = true; break;
                case "": return null;
                default: c.Kind = CK.NVarChar; break;
            }
            return c;
        }
    }

    public class ResultSet { public List<Col> Cols = new List<Col>(); public List<object[]> Rows = new List<object[]>(); }

    public interface ISink
    {
        void Result(ResultSet rs);
        void Done(byte curCmd, long count, bool hasCount);
    }

    public class Stmt { public List<Tok> T; public List<Tok> Cond; public Stmt Then, Else; public List<Stmt> Block; public bool Loop; }

    public class Runner
    {
        public SqliteConnection Db;
        public int TranDepth;
        public Runner(SqliteConnection db) { Db = db; }

        static readonly HashSet<string> Starts = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { "SELECT", "INSERT", "UPDATE", "DELETE", "DECLARE", "SET", "EXEC", "EXECUTE", "IF", "ELSE", "BEGIN", "END", "PRINT", "RETURN", "CREATE", "DROP", "ALTER", "TRUNCATE", "WHILE", "COMMIT", "ROLLBACK", "USE", "RAISERROR", "BREAK", "CONTINUE" };

        // ---------- parsing ----------
        public static List<Stmt> Parse(List<Tok> t)
        {
            var r = new List<Stmt>(); int i = 0;
            while (i < t.Count) { var s = One(t, ref i); if (s != null) r.Add(s); }
            return r;
        }

        static Stmt One(List<Tok> t, ref int i)
        {
            while (i < t.Count && t[i].Text == ";" && t[i].Kind == TK.Op) i++;
            if (i >= t.Count) return null;
            var x = t[i]; Tok nx = i + 1 < t.Count ? t[i + 1] : null;
            if (x.Is("BEGIN") && !(nx != null && (nx.Is("TRAN") || nx.Is("TRANSACTION") || nx.Is("CATCH"))))
            {
                bool tr = nx != null && nx.Is("TRY");
                i += tr ? 2 : 1;
                var b = new Stmt { Block = new List<Stmt>() };
                while (i < t.Count && !t[i].Is("END")) { var s = One(t, ref i); if (s != null) b.Block.Add(s); }
                i++;
                if (tr)
                {
                    if (i < t.Count && t[i].Is("TRY")) i++;
                    if (i + 1 < t.Count && t[i].Is("BEGIN") && t[i + 1].Is("CATCH")) { i += 2; while (i < t.Count && !t[i].Is("END")) One(t, ref i); i += 2; }
                }
                return b;
            }
            if (x.Is("IF") || x.Is("WHILE"))
            {
                i++; int st = i, d = 0;
                for (; i < t.Count; i++)
                {
                    if (t[i].Text == "(" && t[i].Kind == TK.Op) d++;
                    else if (t[i].Text == ")" && t[i].Kind == TK.Op) d--;
                    else if (d == 0 && i > st && t[i].Kind == TK.Word && Starts.Contains(t[i].Text)) break;
                }
                var s = new Stmt { Cond = t.GetRange(st, i - st), Loop = x.Is("WHILE") };
                s.Then = One(t, ref i);
                while (i < t.Count && t[i].Text == ";") i++;
                if (!s.Loop && i < t.Count && t[i].Is("ELSE")) { i++; s.Else = One(t, ref i); }
                return s;
            }
            if (x.Is("CREATE") || x.Is("ALTER") && nx != null && (nx.Is("PROC") || nx.Is("PROCEDURE") || nx.Is("VIEW")))
            {
                if (nx != null && (nx.Is("PROC") || nx.Is("PROCEDURE") || nx.Is("VIEW") || nx.Is("FUNCTION") || nx.Is("TRIGGER")))
                { var all = new Stmt { T = t.GetRange(i, t.Count - i) }; i = t.Count; return all; }
            }
            int start = i, depth = 0, cases = 0, selects = 0; bool sawSet = false, sawValues = false;
            string first = x.Text.ToUpperInvariant();
            if (x.Is("SELECT")) selects = 1;
            i++;
            for (; i < t.Count; i++)
            {
                var y = t[i];
                if (y.Kind == TK.Op && y.Text == "(") { depth++; continue; }
                if (y.Kind == TK.Op && y.Text == ")") { depth--; continue; }
                if (depth > 0) continue;
                if (y.Kind == TK.Op && y.Text == ";") break;
                if (y.Kind != TK.Word) continue;
                if (y.Is("CASE")) { cases++; continue; }
                if (y.Is("END") && cases > 0) { cases--; continue; }
                if (y.Is("ELSE") && cases > 0) continue;
                if (y.Is("VALUES")) sawValues = true;
                if (!Starts.Contains(y.Text)) continue;
                var p = t[i - 1];
                if (y.Is("SELECT"))
                {
                    if (p.Is("UNION") || p.Is("ALL") || p.Is("EXCEPT") || p.Is("INTERSECT") || p.Is("AS")) continue;
                    if ((first == "INSERT" || first == "DECLARE" && false) && !sawValues && selects == 0) { selects++; continue; }
                    break;
                }
                if (y.Is("SET") && first == "UPDATE" && !sawSet) { sawSet = true; continue; }
                if ((y.Is("DELETE") || y.Is("UPDATE")) && p.Is("ON")) continue;
                if (y.Is("END") && p.Is("BEGIN")) continue;
                if ((y.Is("TRAN") || y.Is("TRANSACTION"))) continue;
                break;
            }
            var stmt = new Stmt { T = t.GetRange(start, i - start) };
            if (i < t.Count && t[i].Text == ";") i++;
            return stmt;
        }

        // ---------- running ----------
        public class Ctx
        {
            public Dictionary<string, object> Vars = new Dictionary<string, object>();
            public ISink Sink;
            public bool Returned, Broke;
            public int ReturnValue;
        }

        public void RunBatch(string sql, Ctx c) => Run(Parse(Lexer.Lex(sql)), c);

        void Run(List<Stmt> list, Ctx c)
        {
            foreach (var s in list)
            {
                if (c.Returned || c.Broke) return;
                Run(s, c);
            }
        }

        void Run(Stmt s, Ctx c)
        {
            if (s.Block != null) { Run(s.Block, c); return; }
            if (s.Cond != null)
            {
                int guard = 0;
                do
                {
                    bool ok = Truth(Scalar("SELECT CASE WHEN " + Translator.Sql(s.Cond) + " THEN 1 ELSE 0 END", c));
                    if (ok) { if (s.Then != null) Run(s.Then, c); }
                    else { if (s.Else != null) Run(s.Else, c); break; }
                    if (c.Broke) { c.Broke = false; break; }
                } while (s.Loop && !c.Returned && ++guard < 100000);
                return;
            }
            Simple(s.T, c);
        }

        static bool Truth(object o) => o != null && o != DBNull.Value && Convert.ToInt64(o) != 0;

        public object Scalar(string sqliteSql, Ctx c)
        {
            using (var cmd = Cmd(sqliteSql, c))
            {
                var v = cmd.ExecuteScalar();
                return v == null || v == DBNull.Value ? null : v;
            }
        }

        SqliteCommand Cmd(string sql, Ctx c)
        {
            var cmd = Db.CreateCommand();
            cmd.CommandText = sql;
            foreach (var t in Lexer.Lex(sql))
            {
                if (t.Kind != TK.Var) continue;
                string n = t.Text.ToLowerInvariant();
                if (cmd.Parameters.Contains(n)) continue;
                if (!c.Vars.TryGetValue(n, out var v)) throw new SqlError("Must declare the scalar variable \"" + t.Text + "\".", 137);
                cmd.Parameters.Add(new SqliteParameter(n, Store(v)));
            }
            return cmd;
        }

        // .NET value to the form kept in SQLite
        public static object Store(object v)
        {
            switch (v)
            {
                case null: return DBNull.Value;
                case DateTime d: return d.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture);
                case DateTimeOffset d: return d.DateTime.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture);
                case bool b: return b ? 1L : 0L;
                case Guid g: return g.ToString().ToUpperInvariant();
                case decimal m: return (double)m;
                case TimeSpan ts: return ts.ToString();
                default: return v;
            }
        }

        void Simple(List<Tok> t, Ctx c)
        {
            if (t.Count == 0) return;
            var f = t[0]; Tok n1 = t.Count > 1 ? t[1] : null;
            string w = f.Text.ToUpperInvariant();
            switch (w)
            {
                case "USE": case "PRINT": case "GO": return;
                case "BREAK": c.Broke = true; return;
                case "CONTINUE": return;
                case "RETURN":
                    if (t.Count > 1) c.ReturnValue = Convert.ToInt32(Scalar("SELECT " + Translator.Sql(t.GetRange(1, t.Count - 1)), c) ?? 0);
                    c.Returned = true; return;
                case "SET":
                    if (n1 != null && n1.Kind == TK.Var && t.Count > 2)
                    {
                        var e = t.GetRange(3, t.Count - 3);
                        object v = Scalar("SELECT " + Translator.Sql(e), c);
                        string vn = n1.Text.ToLowerInvariant();
                        if (t[2].Text == "+=") v = Scalar("SELECT @a + @b", new Ctx { Vars = { ["@a"] = c.Vars[vn], ["@b"] = v } });
                        c.Vars[vn] = v;
                    }
                    return;
                case "DECLARE":
                    foreach (var d in Lexer.Split(t, 1, t.Count))
                    {
                        if (d.Count == 0 || d[0].Kind != TK.Var) continue;
                        string vn = d[0].Text.ToLowerInvariant();
                        int eq = d.FindIndex(x => x.Text == "=" && x.Kind == TK.Op);
                        c.Vars[vn] = eq > 0 ? Scalar("SELECT " + Translator.Sql(d.GetRange(eq + 1, d.Count - eq - 1)), c) : null;
                    }
                    return;
                case "BEGIN":
                    Begin(); return;
                case "COMMIT":
                    Commit(); return;
                case "ROLLBACK":
                    Rollback(); return;
                case "RAISERROR":
                    {
                        int e = Lexer.Match(t, 1);
                        var a = Lexer.Split(t, 2, e);
                        var msg = Scalar("SELECT " + Translator.Sql(a[0]), c);
                        int sev = a.Count > 1 ? Convert.ToInt32(Scalar("SELECT " + Translator.Sql(a[1]), c)) : 16;
                        if (sev > 10) throw new SqlError(Convert.ToString(msg, CultureInfo.InvariantCulture));
                        return;
                    }
                case "EXEC": case "EXECUTE":
                    Exec(t, c); return;
                case "CREATE": case "ALTER": case "DROP":
                    if (Ddl(t, c)) return;
                    break;
                case "TRUNCATE":
                    Sqlite("DELETE FROM " + Translator.Sql(t.GetRange(2, t.Count - 2)), c, 0xC4, null); return;
                case "SELECT":
                    if (AssignSelect(t, c)) return;
                    Sqlite(Translator.Sql(t), c, 0xC1, Hints(t)); return;
            }
            byte cmd = w == "INSERT" ? (byte)0xC3 : w == "DELETE" ? (byte)0xC4 : w == "UPDATE" ? (byte)0xC5 : (byte)0;
            Sqlite(Translator.Sql(t), c, cmd, null);
        }

        // A transaction takes SQLite's write lock at its first write (SQLite cannot upgrade a read later), so one
        // that only reads locks nothing, as under READ COMMITTED; its reads before then see what others committed.
        bool writing;
        public void Begin() { TranDepth++; }
        void Write() { if (TranDepth > 0 && !writing) { Plain("BEGIN IMMEDIATE"); writing = true; } }
        public void Commit() { if (TranDepth > 0 && --TranDepth == 0) End("COMMIT"); }
        public void Rollback() { if (TranDepth > 0) { TranDepth = 0; End("ROLLBACK"); } }
        void End(string sql) { if (writing) { writing = false; Plain(sql); } }
        public void Plain(string sql) { using (var cmd = Db.CreateCommand()) { cmd.CommandText = sql; cmd.ExecuteNonQuery(); } }

        // SELECT @a = x, @b = y FROM ...
        bool AssignSelect(List<Tok> t, Ctx c)
        {
            int from = 1;
            if (t.Count > 2 && t[1].Is("TOP")) from = t[2].Text == "(" ? Lexer.Match(t, 2) + 1 : 3;
            if (!(from + 1 < t.Count && t[from].Kind == TK.Var && t[from + 1].Text == "=")) return false;
            int end = t.Count, d = 0;
            for (int i = from; i < t.Count; i++)
            {
                if (t[i].Text == "(") d++; else if (t[i].Text == ")") d--;
                else if (d == 0 && t[i].Is("FROM")) { end = i; break; }
            }
            var items = Lexer.Split(t, from, end);
            var q = new List<Tok>(t.GetRange(0, from));
            var names = new List<string>();
            foreach (var it in items)
            {
                names.Add(it[0].Text.ToLowerInvariant());
                if (q.Count > from) q.Add(new Tok(TK.Op, ","));
                q.AddRange(it.Skip(2));
            }
            q.AddRange(t.Skip(end));
            using (var cmd = Cmd(Translator.Sql(q), c))
            using (var r = cmd.ExecuteReader())
                while (r.Read())
                    for (int i = 0; i < names.Count; i++) c.Vars[names[i]] = Raw(r, i);
            return true;
        }

        static object Raw(SqliteDataReader r, int i)
        {
            if (r.IsDBNull(i)) return null;
            try { var v = r.GetValue(i); return v is DateTime || v is bool || v is Guid || v is decimal ? Store(v) : v; }
            catch (FormatException) { return r.GetString(i); }
        }

        // Types of the select list items that SQLite can't tell: SCOPE_IDENTITY(), CAST/CONVERT, COUNT; and which names SQL Server leaves empty.
        static List<(Col hint, bool unnamed)> Hints(List<Tok> t)
        {
            int from = 1;
            if (t.Count > 1 && t[1].Is("DISTINCT")) from++;
            if (t.Count > from && t[from].Is("TOP")) from = t[from + 1].Text == "(" ? Lexer.Match(t, from + 1) + 1 : from + 2;
            int end = t.Count, d = 0;
            for (int i = from; i < t.Count; i++)
            {
                if (t[i].Text == "(") d++; else if (t[i].Text == ")") d--;
                else if (d == 0 && (t[i].Is("FROM") || t[i].Is("WHERE") || t[i].Is("ORDER") || t[i].Is("UNION") || t[i].Is("GROUP") || t[i].Text == ";")) { end = i; break; }
            }
            var r = new List<(Col, bool)>();
            foreach (var it in Lexer.Split(t, from, end))
            {
                if (it.Count > 0 && it[it.Count - 1].Text == "*") return null;
                bool alias = it.Count >= 2 && (it[it.Count - 2].Is("AS") || it[it.Count - 1].IsIdent && !(it.Count >= 2 && it[it.Count - 2].Text == ".") && it[it.Count - 2].Text != "(" && it[it.Count - 2].Kind != TK.Op) || it.Count >= 3 && it[1].Text == "=" && it[0].IsIdent;
                bool plain = it.All(x => x.IsIdent || x.Text == ".");
                Col h = null;
                var f = it.Count > 0 ? it[0] : null;
                if (f != null && (f.Is("SCOPE_IDENTITY") || f.Kind == TK.Var && f.Text.Equals("@@IDENTITY", StringComparison.OrdinalIgnoreCase))) h = new Col { Kind = CK.Decimal, Prec = 38, Scale = 0 };
                else if (f != null && (f.Is("COUNT") || f.Is("LEN") || f.Is("DATALENGTH") || f.Is("CHARINDEX") || f.Is("DATEDIFF") || f.Is("DATEPART") || f.Is("YEAR") || f.Is("MONTH") || f.Is("DAY")) && it.Count > 1 && it[1].Text == "(" && Lexer.Match(it, 1) >= it.Count - 2) h = new Col { Kind = CK.Int };
                else if (f != null && (f.Is("GETDATE") || f.Is("GETUTCDATE") || f.Is("DATEADD")) && it.Count > 1 && it[1].Text == "(" && Lexer.Match(it, 1) >= it.Count - 3) h = new Col { Kind = CK.DateTime };
                else if (f != null && f.Is("CAST") && it.Count > 1 && it[1].Text == "(")
                {
                    int e = Lexer.Match(it, 1); int asAt = it.FindLastIndex(e, x => x.Is("AS"));
                    if (asAt > 1) h = Col.FromDecl("", Lexer.Join(it.GetRange(asAt + 1, e - asAt - 1)).Replace(" ", ""));
                }
                else if (f != null && f.Is("CONVERT") && it.Count > 1 && it[1].Text == "(")
                {
                    int e = Lexer.Match(it, 1); var a = Lexer.Split(it, 2, e);
                    h = Col.FromDecl("", Lexer.Join(a[0]).Replace(" ", ""));
                }
                r.Add((h, !alias && !plain));
            }
            return r;
        }

        // Runs one SQLite statement and hands its result to the sink.
        public void Sqlite(string sql, Ctx c, byte curCmd, List<(Col hint, bool unnamed)> hints)
        {
            if (curCmd != 0xC1) Write();
            using (var cmd = Cmd(sql, c))
            {
                SqliteDataReader r;
                try { r = cmd.ExecuteReader(); }
                catch (SqliteException e) { throw new SqlError(System.Text.RegularExpressions.Regex.Replace(e.Message, @"^SQLite error\s*", "") + " [" + sql + "]", e.Message.Contains("no such table") ? 208 : e.Message.Contains("constraint") ? 2627 : 50000); }
                using (r)
                {
                    if (r.FieldCount == 0) { c.Sink?.Done(curCmd, Math.Max(r.RecordsAffected, 0), curCmd != 0); return; }
                    var rs = new ResultSet();
                    var decl = new string[r.FieldCount];
                    for (int i = 0; i < r.FieldCount; i++)
                    {
                        string dn; try { dn = r.GetDataTypeName(i); } catch { dn = ""; }
                        decl[i] = dn;
                    }
                    while (r.Read())
                    {
                        var row = new object[r.FieldCount];
                        for (int i = 0; i < row.Length; i++)
                        {
                            if (r.IsDBNull(i)) { row[i] = null; continue; }
                            try { row[i] = r.GetValue(i); }
                            catch (Exception e) when (e is FormatException || e is InvalidCastException)
                            {
                                try { row[i] = r.GetString(i); } catch (InvalidCastException) { row[i] = null; }
                            }
                        }
                        rs.Rows.Add(row);
                    }
                    if (hints != null && hints.Count != r.FieldCount) hints = null;
                    for (int i = 0; i < r.FieldCount; i++)
                    {
                        string name = r.GetName(i);
                        if (hints != null && hints[i].unnamed) name = "";
                        Col col = hints != null && hints[i].hint != null ? hints[i].hint : null;
                        if (col == null && !string.Equals(decl[i], "INTEGER", StringComparison.OrdinalIgnoreCase)) col = Col.FromDecl(name, decl[i]);
                        if (col == null) col = ByValue(rs.Rows, i, string.Equals(decl[i], "INTEGER", StringComparison.OrdinalIgnoreCase));
                        col.Name = name;
                        rs.Cols.Add(col);
                    }
                    c.Sink?.Result(rs);
                    c.Sink?.Done(curCmd == 0 ? (byte)0xC1 : curCmd, rs.Rows.Count, true);
                }
            }
        }

        static Col ByValue(List<object[]> rows, int i, bool integer)
        {
            CK k = CK.Int; bool any = false;
            foreach (var row in rows)
            {
                var v = row[i];
                if (v == null) continue;
                CK vk;
                if (v is long l) vk = l > int.MaxValue || l < int.MinValue ? CK.BigInt : CK.Int;
                else if (v is int || v is short || v is byte) vk = CK.Int;
                else if (v is double || v is float) vk = CK.Float;
                else if (v is decimal) vk = CK.Decimal;
                else if (v is bool) vk = CK.Bit;
                else if (v is DateTime) vk = CK.DateTime;
                else if (v is byte[]) vk = CK.Binary;
                else if (v is Guid) vk = CK.Guid;
                else vk = CK.NVarChar;
                if (!any) { k = vk; any = true; }
                else if (k != vk)
                {
                    if ((k == CK.Int || k == CK.BigInt) && (vk == CK.Int || vk == CK.BigInt)) k = CK.BigInt;
                    else if ((k == CK.Int || k == CK.BigInt || k == CK.Float) && (vk == CK.Int || vk == CK.BigInt || vk == CK.Float)) k = CK.Float;
                    else k = CK.NVarChar;
                }
            }
            if (!any) k = integer ? CK.Int : CK.NVarChar;
            return new Col { Kind = k, Prec = 38, Scale = k == CK.Decimal ? 10 : 0, Max = k == CK.Binary };
        }

        // ---------- procedures ----------
        public class Arg { public string Name; public object Value; public bool Output; public string OutVar; }

        void Exec(List<Tok> t, Ctx c)
        {
            int i = 1;
            if (i + 1 < t.Count && t[i].Kind == TK.Var && t[i + 1].Text == "=") i += 2; // EXEC @rc = proc
            if (t[i].Text == "(")
            {
                var s = Scalar("SELECT " + Translator.Sql(t.GetRange(i + 1, Lexer.Match(t, i) - i - 1)), c);
                RunBatch(Convert.ToString(s), new Ctx { Sink = c.Sink, Vars = c.Vars });
                return;
            }
            // proc name: possibly a multi-part name
            int j = i; var name = DottedName(t, ref j);
            var args = new List<Arg>();
            if (j < t.Count)
                foreach (var a in Lexer.Split(t, j, t.Count))
                {
                    if (a.Count == 0) continue;
                    var arg = new Arg();
                    var e = a;
                    if (a.Count > 2 && a[0].Kind == TK.Var && a[1].Text == "=") { arg.Name = a[0].Text.ToLowerInvariant(); e = a.Skip(2).ToList(); }
                    if (e.Count > 1 && (e[e.Count - 1].Is("OUTPUT") || e[e.Count - 1].Is("OUT"))) { arg.Output = true; e = e.Take(e.Count - 1).ToList(); if (e[0].Kind == TK.Var) arg.OutVar = e[0].Text.ToLowerInvariant(); }
                    arg.Value = e.Count == 1 && e[0].Is("DEFAULT") ? null : Scalar("SELECT " + Translator.Sql(e), c);
                    args.Add(arg);
                }
            if (name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
            {
                var inner = new Ctx { Sink = c.Sink };
                foreach (var a in args.Skip(2)) inner.Vars[a.Name] = a.Value;
                RunBatch(Convert.ToString(args[0].Value), inner);
                foreach (var a in args.Skip(2)) if (a.OutVar != null) c.Vars[a.OutVar] = inner.Vars[a.Name];
                return;
            }
            var outs = CallProc(name, args, c.Sink, out _);
            foreach (var a in args) if (a.OutVar != null && outs.TryGetValue(a.Name ?? "", out var v)) c.Vars[a.OutVar] = v;
        }

        // The last part of a name such as dbo.proc or [db].[dbo].[proc]; j moves past it.
        static string DottedName(List<Tok> t, ref int j)
        {
            string name = t[j++].Text;
            while (j + 1 < t.Count && t[j].Text == "." && t[j].Kind == TK.Op && t[j + 1].IsIdent) { name = t[j + 1].Text; j += 2; }
            return name;
        }

        public class ProcParam { public string Name; public string Type; public List<Tok> Default; public bool Output; }

        // Runs a stored procedure of db/; returns its output parameters by name.
        public Dictionary<string, object> CallProc(string name, List<Arg> args, ISink sink, out int ret)
        {
            string src;
            using (var cmd = Db.CreateCommand())
            {
                cmd.CommandText = "SELECT src FROM __procs WHERE name = @n";
                cmd.Parameters.Add(new SqliteParameter("@n", name));
                src = cmd.ExecuteScalar() as string;
            }
            if (src == null) throw new SqlError("Could not find stored procedure '" + name + "'.", 2812);
            var t = Lexer.Lex(src);
            int i = 0;
            while (i < t.Count && !(t[i].Kind == TK.Var || t[i].Is("AS"))) i++;
            int asAt = i, d = 0;
            for (; asAt < t.Count; asAt++)
            {
                if (t[asAt].Text == "(") d++; else if (t[asAt].Text == ")") d--;
                else if (d == 0 && t[asAt].Is("AS") && !(asAt > 0 && t[asAt - 1].Kind == TK.Var)) break;
            }
            int pe = asAt;
            if (i < pe && t[i].Text == "(" && Lexer.Match(t, i) == pe - 1) { i++; pe--; }
            var ps = new List<ProcParam>();
            foreach (var q in Lexer.Split(t, i, pe))
            {
                if (q.Count == 0 || q[0].Kind != TK.Var) continue;
                var pp = new ProcParam { Name = q[0].Text.ToLowerInvariant(), Type = q.Count > 1 ? q[q[1].Is("AS") ? 2 : 1].Text : "" };
                int eq = q.FindIndex(x => x.Text == "=");
                pp.Output = q.Any(x => x.Is("OUTPUT") || x.Is("OUT"));
                if (eq > 0) pp.Default = q.Skip(eq + 1).Where(x => !x.Is("OUTPUT") && !x.Is("OUT") && !x.Is("READONLY")).ToList();
                ps.Add(pp);
            }
            var c = new Ctx { Sink = sink };
            int pos = 0;
            foreach (var pp in ps)
            {
                var a = args.FirstOrDefault(x => x.Name != null && x.Name.Equals(pp.Name, StringComparison.OrdinalIgnoreCase));
                if (a == null && pos < args.Count && args[pos].Name == null) a = args[pos];
                pos++;
                if (a != null) c.Vars[pp.Name] = a.Value;
                else if (pp.Default != null) c.Vars[pp.Name] = Scalar("SELECT " + Translator.Sql(pp.Default), c);
                else if (!pp.Output) throw new SqlError("Procedure or function '" + name + "' expects parameter '" + pp.Name + "', which was not supplied.", 201);
                else c.Vars[pp.Name] = null;
            }
            Run(Parse(t.GetRange(asAt + 1, t.Count - asAt - 1)), c);
            ret = c.ReturnValue;
            return ps.Where(p => p.Output).ToDictionary(p => p.Name, p => c.Vars[p.Name], StringComparer.OrdinalIgnoreCase);
        }

        // ---------- DDL ----------
        bool Ddl(List<Tok> t, Ctx c)
        {
            var k = t[1];
            if (t[0].Is("DROP") && (k.Is("PROC") || k.Is("PROCEDURE")))
            {
                var n = t.Last(x => x.IsIdent).Text;
                using (var cmd = Db.CreateCommand()) { cmd.CommandText = "DELETE FROM __procs WHERE name = @n"; cmd.Parameters.Add(new SqliteParameter("@n", n)); cmd.ExecuteNonQuery(); }
                return true;
            }
            if (k.Is("PROC") || k.Is("PROCEDURE"))
            {
                int j = 2; string name = DottedName(t, ref j);
                using (var cmd = Db.CreateCommand())
                {
                    cmd.CommandText = "INSERT OR REPLACE INTO __procs (name, src) VALUES (@n, @s)";
                    cmd.Parameters.Add(new SqliteParameter("@n", name));
                    cmd.Parameters.Add(new SqliteParameter("@s", Lexer.Join(t.Skip(j))));
                    cmd.ExecuteNonQuery();
                }
                return true;
            }
            if (k.Is("FUNCTION") || k.Is("TRIGGER")) return true;
            if (t[0].Is("CREATE") && k.Is("VIEW"))
            {
                int asAt = t.FindIndex(x => x.Is("AS"));
                var name = Translator.Sql(t.GetRange(2, asAt - 2));
                Plain("DROP VIEW IF EXISTS " + name);
                Plain("CREATE VIEW " + name + " AS " + Translator.Sql(t.GetRange(asAt + 1, t.Count - asAt - 1)));
                return true;
            }
            if (t[0].Is("ALTER") && k.Is("VIEW"))
            {
                var t2 = new List<Tok>(t); t2[0] = new Tok(TK.Word, "CREATE");
                return Ddl(t2, c);
            }
            if (t[0].Is("CREATE") && k.Is("TABLE")) { Plain(CreateTable(t)); foreach (var trigger in DateTriggers(t)) Plain(trigger); return true; }
            if (t[0].Is("CREATE") && (k.Is("INDEX") || k.Is("UNIQUE") || k.Is("CLUSTERED") || k.Is("NONCLUSTERED")))
            {
                var q = t.Where(x => !x.Is("CLUSTERED") && !x.Is("NONCLUSTERED")).ToList();
                int close = q.FindIndex(x => x.Text == ")");
                Plain(Translator.Sql(q.Take(close + 1).ToList()));
                return true;
            }
            if (t[0].Is("ALTER") && k.Is("TABLE"))
            {
                int add = t.FindIndex(x => x.Is("ADD"));
                if (add < 0 || t[add + 1].Is("CONSTRAINT") || t[add + 1].Is("FOREIGN") || t[add + 1].Is("PRIMARY") || t[add + 1].Is("CHECK") || t[add + 1].Is("DEFAULT")) return true; // constraints are not kept
                var tbl = Translator.Sql(t.GetRange(2, add - 2));
                foreach (var def in Lexer.Split(t, add + 1, t.Count))
                    Plain("ALTER TABLE " + tbl + " ADD COLUMN " + ColumnDef(def, out _));
                return true;
            }
            return false;
        }

        static string ColumnDef(List<Tok> d, out bool identity)
        {
            identity = false;
            var name = d[0].ToString();
            int i = 1;
            var type = new List<Tok>();
            if (i < d.Count && d[i].Is("AS") ) { return name + " AS " + Translator.Sql(d.Skip(2).ToList()); }
            if (i < d.Count) { type.Add(d[i]); i++; }
            if (i < d.Count && d[i].Text == "(") { int e = Lexer.Match(d, i); type.AddRange(d.GetRange(i, e - i + 1)); i = e + 1; }
            var mods = new List<string>();
            bool pk = false;
            for (; i < d.Count; i++)
            {
                var x = d[i];
                if (x.Is("IDENTITY")) { identity = true; if (i + 1 < d.Count && d[i + 1].Text == "(") i = Lexer.Match(d, i + 1); continue; }
                if (x.Is("CONSTRAINT") || x.Is("COLLATE")) { i++; continue; }
                if (x.Is("CLUSTERED") || x.Is("NONCLUSTERED") || x.Is("ROWGUIDCOL") || x.Is("SPARSE")) continue;
                if (x.Is("PRIMARY")) { pk = true; i++; continue; }
                if (x.Is("REFERENCES")) { i++; if (i + 1 < d.Count && d[i + 1].Text == "(") i = Lexer.Match(d, i + 1); continue; }
                if (x.Is("DEFAULT"))
                {
                    i++;
                    var e = d[i].Text == "(" ? d.GetRange(i, Lexer.Match(d, i) - i + 1) : new List<Tok> { d[i] };
                    if (d[i].Text == "(") i = Lexer.Match(d, i);
                    else if (i + 1 < d.Count && d[i + 1].Text == "(") { e = d.GetRange(i, Lexer.Match(d, i + 1) - i + 1); i = Lexer.Match(d, i + 1); }
                    mods.Add("DEFAULT (" + Translator.Sql(e) + ")");
                    continue;
                }
                mods.Add(x.ToString());
            }
            string decl = identity ? "INTEGER PRIMARY KEY AUTOINCREMENT" : Lexer.Join(type).Replace(" ", "").Replace("(max)", "").Replace("(MAX)", "");
            if (!identity && pk) mods.Insert(0, "PRIMARY KEY");
            if (Translator.SqliteType(type) == "TEXT" && !identity) mods.Add("COLLATE NOCASE");
            return name + " " + decl + (mods.Count > 0 ? " " + string.Join(" ", mods) : "");
        }

        // SQL Server keeps a datetime as a date whatever text wrote it: a datetime column keeps the one text form
        // that date parameters get, so that it compares equal to them (LINQ to SQL's optimistic updates)
        static IEnumerable<string> DateTriggers(List<Tok> t)
        {
            int open = t.FindIndex(x => x.Text == "(");
            var table = Translator.Sql(t.GetRange(2, open - 2));
            foreach (var d in Lexer.Split(t, open + 1, Lexer.Match(t, open)))
            {
                if (d.Count < 2 || !(d[1].Is("DATETIME") || d[1].Is("SMALLDATETIME") || d[1].Is("DATETIME2"))) continue;
                string col = d[0].ToString(), form = "strftime('%Y-%m-%d %H:%M:%f', NEW." + col + ")";
                string name = new string((table + "_" + col).Where(char.IsLetterOrDigit).ToArray());
                foreach (var on in new[] { "INSERT", "UPDATE OF " + col })
                    yield return "CREATE TRIGGER IF NOT EXISTS date_" + on.Split(' ')[0] + "_" + name + " AFTER " + on + " ON " + table +
                        " WHEN typeof(NEW." + col + ") = 'text' AND " + form + " <> NEW." + col +
                        " BEGIN UPDATE " + table + " SET " + col + " = " + form + " WHERE rowid = NEW.rowid; END";
            }
        }

        static string CreateTable(List<Tok> t)
        {
            int open = t.FindIndex(x => x.Text == "(");
            var name = Translator.Sql(t.GetRange(2, open - 2));
            int close = Lexer.Match(t, open);
            var defs = new List<string>(); var tail = new List<string>();
            bool hasIdentity = false;
            foreach (var d0 in Lexer.Split(t, open + 1, close))
            {
                var d = d0;
                if (d.Count == 0) continue;
                if (d[0].Is("CONSTRAINT")) d = d.Skip(2).ToList();
                if (d[0].Is("PRIMARY") || d[0].Is("UNIQUE"))
                {
                    int p = d.FindIndex(x => x.Text == "(");
                    var cols = Lexer.Split(d, p + 1, Lexer.Match(d, p)).Select(x => x[0].ToString());
                    tail.Add((d[0].Is("UNIQUE") ? "UNIQUE" : "PRIMARY KEY") + " (" + string.Join(", ", cols) + ")");
                    continue;
                }
                if (d[0].Is("FOREIGN") || d[0].Is("CHECK") || d[0].Is("INDEX")) continue;
                defs.Add(ColumnDef(d, out bool id));
                hasIdentity |= id;
            }
            if (hasIdentity) tail = tail.Select(x => x.StartsWith("PRIMARY KEY") ? "UNIQUE" + x.Substring(11) : x).ToList();
            return "CREATE TABLE " + name + " (" + string.Join(", ", defs.Concat(tail)) + ")";
        }
    }
}
