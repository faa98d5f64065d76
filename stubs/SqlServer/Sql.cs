// SQL Server stand-in: splits T-SQL into tokens and statements and translates it for SQLite.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace SqlServerStandIn
{
    public enum TK { Word, QIdent, Str, Num, Var, Op }

    public class Tok
    {
        public TK Kind;
        public string Text;
        public bool IsText; // an expression ending here yields text (for '+' as concatenation)
        public Tok(TK k, string t) { Kind = k; Text = t; }
        public bool Is(string w) => (Kind == TK.Word || Kind == TK.Op) && string.Equals(Text, w, StringComparison.OrdinalIgnoreCase);
        public bool IsIdent => Kind == TK.Word || Kind == TK.QIdent;
        public override string ToString()
        {
            switch (Kind)
            {
                case TK.Str: return "'" + Text.Replace("'", "''") + "'";
                case TK.QIdent: return "\"" + Text.Replace("\"", "\"\"") + "\"";
                default: return Text;
            }
        }
    }

    public static class Lexer
    {
        public static List<Tok> Lex(string s)
        {
            var r = new List<Tok>();
            int i = 0, n = s.Length;
            while (i < n)
            {
                char c = s[i];
                if (char.IsWhiteSpace(c)) { i++; continue; }
                if (c == '-' && i + 1 < n && s[i + 1] == '-') { while (i < n && s[i] != '\n') i++; continue; }
                if (c == '/' && i + 1 < n && s[i + 1] == '*') { int e = s.IndexOf("*/", i + 2); i = e < 0 ? n : e + 2; continue; }
                if (c == '\'' || ((c == 'N' || c == 'n') && i + 1 < n && s[i + 1] == '\''))
                {
                    if (c != '\'') i++;
                    var sb = new StringBuilder(); i++;
                    while (i < n)
                    {
                        if (s[i] == '\'') { if (i + 1 < n && s[i + 1] == '\'') { sb.Append('\''); i += 2; continue; } i++; break; }
                        sb.Append(s[i++]);
                    }
                    r.Add(new Tok(TK.Str, sb.ToString()) { IsText = true });
                    continue;
                }
                if (c == '[' || c == '"')
                {
                    char close = c == '[' ? ']' : '"';
                    var sb = new StringBuilder(); i++;
                    while (i < n)
                    {
                        if (s[i] == close) { if (i + 1 < n && s[i + 1] == close) { sb.Append(close); i += 2; continue; } i++; break; }
                        sb.Append(s[i++]);
                    }
                    r.Add(new Tok(TK.QIdent, sb.ToString()));
                    continue;
                }
                if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(s[i + 1])))
                {
                    int st = i;
                    if (c == '0' && i + 1 < n && (s[i + 1] == 'x' || s[i + 1] == 'X')) { i += 2; while (i < n && Uri.IsHexDigit(s[i])) i++; }
                    else
                    {
                        while (i < n && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                        if (i < n && (s[i] == 'e' || s[i] == 'E') && i + 1 < n && (char.IsDigit(s[i + 1]) || s[i + 1] == '-' || s[i + 1] == '+')) { i += 2; while (i < n && char.IsDigit(s[i])) i++; }
                    }
                    r.Add(new Tok(TK.Num, s.Substring(st, i - st)));
                    continue;
                }
                if (c == '@' || c == '#' || char.IsLetter(c) || c == '_')
                {
                    int st = i; i++;
                    while (i < n && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '@' || s[i] == '#' || s[i] == '$')) i++;
                    string w = s.Substring(st, i - st);
                    r.Add(new Tok(c == '@' ? TK.Var : TK.Word, w));
                    continue;
                }
                string two = i + 1 < n ? s.Substring(i, 2) : null;
                if (two == "<=" || two == ">=" || two == "<>" || two == "!=" || two == "||" || two == "+=" || two == "-=") { r.Add(new Tok(TK.Op, two)); i += 2; continue; }
                r.Add(new Tok(TK.Op, c.ToString())); i++;
            }
            return r;
        }

        public static string Join(IEnumerable<Tok> toks)
        {
            var sb = new StringBuilder();
            Tok prev = null;
            foreach (var t in toks)
            {
                if (prev != null && !(t.Text == "." && t.Kind == TK.Op) && !(prev.Text == "." && prev.Kind == TK.Op)) sb.Append(' ');
                sb.Append(t.ToString());
                prev = t;
            }
            return sb.ToString();
        }

        // Index of the ')' matching the '(' at i.
        public static int Match(List<Tok> t, int i)
        {
            int d = 0;
            for (int j = i; j < t.Count; j++)
            {
                if (t[j].Kind != TK.Op) continue;
                if (t[j].Text == "(") d++;
                else if (t[j].Text == ")") { d--; if (d == 0) return j; }
            }
            return t.Count - 1;
        }

        // Splits t[from..to) at depth-0 commas.
        public static List<List<Tok>> Split(List<Tok> t, int from, int to, string sep = ",")
        {
            var r = new List<List<Tok>>(); var cur = new List<Tok>(); int d = 0;
            for (int j = from; j < to; j++)
            {
                var x = t[j];
                if (x.Kind == TK.Op && x.Text == "(") d++;
                if (x.Kind == TK.Op && x.Text == ")") d--;
                if (d == 0 && x.Kind == TK.Op && x.Text == sep) { r.Add(cur); cur = new List<Tok>(); continue; }
                cur.Add(x);
            }
            r.Add(cur);
            return r;
        }
    }

    // Translation of one T-SQL statement (or expression) into SQLite.
    public static class Translator
    {
        const string Now = "strftime('%Y-%m-%d %H:%M:%f','now','localtime')";
        static readonly HashSet<string> Hints = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { "NOLOCK", "READPAST", "ROWLOCK", "UPDLOCK", "HOLDLOCK", "TABLOCK", "TABLOCKX", "PAGLOCK", "READUNCOMMITTED", "READCOMMITTED", "XLOCK", "NOWAIT", "SERIALIZABLE", "REPEATABLEREAD" };
        static readonly Regex DateLit = new Regex(@"^(\d{4})[/.-](\d{1,2})[/.-](\d{1,2})(?:[ T](\d{1,2}):(\d{2})(?::(\d{2})(?:\.(\d{1,7}))?)?\s*([AP]M)?)?$|^(\d{1,2})/(\d{1,2})/(\d{4})(?: (\d{1,2}):(\d{2})(?::(\d{2})(?:\.(\d{1,7}))?)?\s*([AP]M)?)?$", RegexOptions.IgnoreCase);

        public static string Sql(List<Tok> t) => Lexer.Join(Tr(t));

        // Columns declared with a text type (and no other type) in the database: '+' next to one joins text.
        public static HashSet<string> TextColumns = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
        static string LastPart(List<Tok> o, int i)
        {
            while (i + 2 < o.Count && o[i + 1].Text == "." && o[i + 2].IsIdent) i += 2;
            return o[i].Text;
        }

        public static List<Tok> Tr(List<Tok> src)
        {
            var t = Names(src);
            var o = new List<Tok>();
            for (int i = 0; i < t.Count; i++)
            {
                var x = t[i];
                Tok next = i + 1 < t.Count ? t[i + 1] : null;
                if (x.Kind == TK.Str) { o.Add(DateStr(x)); continue; }
                if (x.Kind == TK.Var && x.Text.StartsWith("@@"))
                {
                    string v = x.Text.ToUpperInvariant();
                    o.AddRange(Lexer.Lex(v == "@@IDENTITY" ? "last_insert_rowid()" : v == "@@ROWCOUNT" ? "changes()" : v == "@@VERSION" ? "'SQL Server stand-in'" : "0"));
                    continue;
                }
                if (x.Kind == TK.Var) { o.Add(new Tok(TK.Var, x.Text.ToLowerInvariant())); continue; }
                if (x.Kind == TK.Op && x.Text == "(" && next != null && next.Kind == TK.Word && Hints.Contains(next.Text))
                {
                    int e = Lexer.Match(t, i);
                    if (o.Count > 0 && o[o.Count - 1].Is("WITH")) o.RemoveAt(o.Count - 1);
                    i = e; continue;
                }
                if (x.Kind == TK.Word && next != null && next.Kind == TK.Op && next.Text == "(")
                {
                    int e = Lexer.Match(t, i + 1);
                    var args = Lexer.Split(t, i + 2, e);
                    var f = Func(x.Text.ToUpperInvariant(), args, t.GetRange(i + 2, e - i - 2));
                    if (f != null) { o.AddRange(f); i = e; continue; }
                }
                if (x.Is("TOP") && o.Count > 0 && (o[o.Count - 1].Is("SELECT") || o[o.Count - 1].Is("DISTINCT")))
                {
                    // SELECT TOP n ... -> SELECT ... LIMIT n at the end of this SELECT
                    List<Tok> n; int j;
                    if (next.Kind == TK.Op && next.Text == "(") { j = Lexer.Match(t, i + 1); n = Tr(t.GetRange(i + 2, j - i - 2)); }
                    else { j = i + 1; n = new List<Tok> { t[j].Kind == TK.Var ? new Tok(TK.Var, t[j].Text.ToLowerInvariant()) : t[j] }; }
                    bool percent = j + 1 < t.Count && t[j + 1].Is("PERCENT"); // TOP n PERCENT keeps every row here
                    if (percent) j++;
                    int end = j + 1, d = 0;
                    for (; end < t.Count; end++)
                    {
                        var y = t[end];
                        if (y.Kind == TK.Op && y.Text == "(") d++;
                        else if (y.Kind == TK.Op && y.Text == ")") { if (d == 0) break; d--; }
                        else if (d == 0 && (y.Text == ";" || y.Is("UNION") || y.Is("EXCEPT") || y.Is("INTERSECT"))) break;
                    }
                    var rest = new List<Tok>(t.GetRange(j + 1, end - j - 1));
                    if (!percent) { rest.Add(new Tok(TK.Word, "LIMIT")); rest.AddRange(n); }
                    t = new List<Tok>(t.Take(i).Concat(rest).Concat(t.Skip(end)));
                    // continue translating the moved tokens at position i
                    i--; continue;
                }
                if (x.Is("OUTPUT") && next != null && next.IsIdent && (next.Is("INSERTED") || next.Is("DELETED")))
                {
                    int j = i + 1;
                    var cols = new List<Tok>();
                    while (j < t.Count && !(t[j].Is("VALUES") || t[j].Is("SELECT") || t[j].Is("WHERE") || t[j].Is("FROM") || t[j].Is("DEFAULT") || t[j].Text == ";"))
                    {
                        if ((t[j].Is("INSERTED") || t[j].Is("DELETED")) && j + 1 < t.Count && t[j + 1].Text == ".") { j += 2; continue; }
                        cols.Add(t[j]); j++;
                    }
                    var rest = new List<Tok>(t.Skip(j)); int semi = rest.FindIndex(y => y.Text == ";");
                    if (semi < 0) semi = rest.Count;
                    rest.InsertRange(semi, new[] { new Tok(TK.Word, "RETURNING") }.Concat(cols));
                    t = new List<Tok>(t.Take(i).Concat(rest));
                    i--; continue;
                }
                if (x.IsIdent && next != null && next.Kind == TK.Op && next.Text == "=" && InSelectList(o))
                {
                    // SELECT alias = expression -> SELECT expression AS alias
                    int end = i + 2, d = 0;
                    for (; end < t.Count; end++)
                    {
                        var y = t[end];
                        if (y.Kind == TK.Op && y.Text == "(") d++;
                        else if (y.Kind == TK.Op && y.Text == ")") { if (d == 0) break; d--; }
                        else if (d == 0 && (y.Text == "," || y.Text == ";" || y.Is("FROM") || y.Is("WHERE") || y.Is("ORDER") || y.Is("GROUP") || y.Is("UNION"))) break;
                    }
                    t = new List<Tok>(t.Take(i).Concat(t.GetRange(i + 2, end - i - 2)).Concat(new[] { new Tok(TK.Word, "AS"), x }).Concat(t.Skip(end)));
                    i--; continue;
                }
                if (x.Is("COLLATE") && next != null && next.Kind == TK.Word) { i++; continue; }
                if ((x.Is("INSERT") || x.Is("DELETE")) && o.Count == 0 && next != null && next.IsIdent && !next.Is("INTO") && !next.Is("FROM"))
                { o.Add(x); o.Add(new Tok(TK.Word, x.Is("INSERT") ? "INTO" : "FROM")); continue; }
                o.Add(x);
            }
            // '+' between text operands is concatenation
            for (int i = 0; i < o.Count; i++)
            {
                if (o[i].Kind != TK.Op || o[i].Text != "+") continue;
                bool l = i > 0 && (o[i - 1].IsText || o[i - 1].IsIdent && TextColumns.Contains(o[i - 1].Text)),
                     r = i + 1 < o.Count && (o[i + 1].IsText || o[i + 1].IsIdent && TextColumns.Contains(LastPart(o, i + 1)));
                if (!l && i > 0 && o[i - 1].Kind == TK.Op && o[i - 1].Text == ")")
                {
                    int d = 0, j = i - 1;
                    for (; j >= 0; j--) { if (o[j].Text == ")" && o[j].Kind == TK.Op) d++; else if (o[j].Text == "(" && o[j].Kind == TK.Op) { d--; if (d == 0) break; } else if (d == 1 && o[j].Kind == TK.Op && o[j].Text == "||") l = true; }
                    l = l || j > 0 && o[j - 1].IsText;
                }
                if (l || r) o[i] = new Tok(TK.Op, "||") { };
            }
            for (int i = 0; i < o.Count; i++)
                if (o[i].Kind == TK.Op && o[i].Text == "||") { if (i > 0) o[i - 1].IsText = true; if (i + 1 < o.Count) o[i + 1].IsText = true; }
            return o;
        }

        // Whether the next item starts an item of a SELECT list: after SELECT, DISTINCT or a comma of that list.
        static bool InSelectList(List<Tok> o)
        {
            if (o.Count == 0 || !(o[o.Count - 1].Is("SELECT") || o[o.Count - 1].Is("DISTINCT") || o[o.Count - 1].Text == ",")) return false;
            for (int j = o.Count - 1, d = 0; j >= 0; j--)
            {
                if (o[j].Kind == TK.Op && o[j].Text == ")") d++;
                else if (o[j].Kind == TK.Op && o[j].Text == "(") { if (d == 0) return false; d--; }
                else if (d == 0 && o[j].Kind == TK.Word && (o[j].Is("SET") || o[j].Is("WHERE") || o[j].Is("ON") || o[j].Is("VALUES") || o[j].Is("HAVING") || o[j].Is("BY") || o[j].Is("INTO"))) return false;
                else if (d == 0 && o[j].Is("SELECT")) return true;
            }
            return false;
        }

        static Tok DateStr(Tok x)
        {
            var m = DateLit.Match(x.Text);
            if (!m.Success || (!x.Text.Contains("/") && !x.Text.Contains(":") && !x.Text.Contains("."))) return x;
            int o = m.Groups[1].Success ? 0 : 8;
            int y, mo, d;
            if (o == 0) { y = int.Parse(m.Groups[1].Value); mo = int.Parse(m.Groups[2].Value); d = int.Parse(m.Groups[3].Value); }
            else { mo = int.Parse(m.Groups[9].Value); d = int.Parse(m.Groups[10].Value); y = int.Parse(m.Groups[11].Value); }
            int h = G(m, 4 + o), mi = G(m, 5 + o), s = G(m, 6 + o);
            string ampm = m.Groups[8 + o].Value.ToUpperInvariant();
            if (ampm == "PM" && h < 12) h += 12; if (ampm == "AM" && h == 12) h = 0;
            string frac = (m.Groups[7 + o].Value + "000").Substring(0, 3);
            if (mo < 1 || mo > 12 || d < 1 || d > 31) return x;
            return new Tok(TK.Str, string.Format(CultureInfo.InvariantCulture, "{0:0000}-{1:00}-{2:00} {3:00}:{4:00}:{5:00}.{6}", y, mo, d, h, mi, s, frac)) { IsText = true };
        }
        static int G(Match m, int g) => m.Groups[g].Success && m.Groups[g].Value != "" ? int.Parse(m.Groups[g].Value) : 0;

        // Drops database and schema parts of names (eyeShare.dbo.T, dbo.T, db..T); sys.X becomes sys_X.
        static List<Tok> Names(List<Tok> t)
        {
            var o = new List<Tok>();
            for (int i = 0; i < t.Count; i++)
            {
                var x = t[i];
                if (x.IsIdent && i + 1 < t.Count && t[i + 1].Text == "." && t[i + 1].Kind == TK.Op)
                {
                    if (x.Text.Equals("dbo", StringComparison.OrdinalIgnoreCase)) { i++; continue; }
                    if (x.Text.Equals("sys", StringComparison.OrdinalIgnoreCase) && i + 2 < t.Count && t[i + 2].IsIdent) { o.Add(new Tok(TK.Word, "sys_" + t[i + 2].Text)); i += 2; continue; }
                    if (i + 2 < t.Count && t[i + 2].Text == "." && t[i + 2].Kind == TK.Op) { i += 2; continue; } // db..T
                    if (i + 3 < t.Count && t[i + 2].Is("dbo")) { i++; continue; } // db.dbo.T
                }
                o.Add(x);
            }
            return o;
        }

        public static string SqliteType(List<Tok> type)
        {
            string n = type.Count > 0 ? type[0].Text.ToLowerInvariant() : "";
            if (n.Contains("char") || n.Contains("text") || n == "xml" || n == "sysname" || n == "uniqueidentifier") return "TEXT";
            if (n.Contains("int") || n == "bit") return "INTEGER";
            if (n == "float" || n == "real" || n == "decimal" || n == "numeric" || n.Contains("money")) return "REAL";
            if (n.Contains("binary") || n == "image") return "BLOB";
            return null; // dates and the rest stay as they are
        }

        static bool IsTextType(List<Tok> type) => SqliteType(type) == "TEXT";

        static List<Tok> L(string s, params List<Tok>[] a)
        {
            // s holds {0},{1} placeholders for translated argument lists
            var r = new List<Tok>();
            var parts = Regex.Split(s, @"(\{\d\})");
            foreach (var p in parts)
            {
                var m = Regex.Match(p, @"^\{(\d)\}$");
                if (m.Success) { r.Add(new Tok(TK.Op, "(")); r.AddRange(Tr(a[int.Parse(m.Groups[1].Value)])); r.Add(new Tok(TK.Op, ")")); }
                else r.AddRange(Lexer.Lex(p));
            }
            return r;
        }

        static string Unit(List<Tok> a)
        {
            string u = a.Count > 0 ? a[0].Text.ToLowerInvariant() : "day";
            switch (u)
            {
                case "yy": case "yyyy": case "year": return "year";
                case "qq": case "q": case "quarter": return "quarter";
                case "mm": case "m": case "month": return "month";
                case "wk": case "ww": case "week": return "week";
                case "hh": case "hour": return "hour";
                case "mi": case "n": case "minute": return "minute";
                case "ss": case "s": case "second": return "second";
                case "ms": case "millisecond": return "ms";
                case "dw": case "weekday": return "weekday";
                default: return "day";
            }
        }

        static List<Tok> Text(List<Tok> r) { if (r.Count > 0) r[r.Count - 1].IsText = true; return r; }

        static List<Tok> Func(string f, List<List<Tok>> a, List<Tok> inner)
        {
            switch (f)
            {
                case "ISNULL":
                    var isn = L("IFNULL({0},{1})", a[0], a[1]);
                    return a[1].Count == 1 && a[1][0].Kind == TK.Str ? Text(isn) : isn;
                case "LEN": case "DATALENGTH": return L("LENGTH({0})", a[0]);
                case "SUBSTRING": return Text(L("SUBSTR({0},{1},{2})", a[0], a[1], a[2]));
                case "LEFT": return Text(L("SUBSTR({0},1,{1})", a[0], a[1]));
                case "RIGHT": return Text(L("SUBSTR({0},-{1})", a[0], a[1]));
                case "CHARINDEX": return a.Count > 2 ? L("(INSTR(SUBSTR({1},{2}),{0})+CASE WHEN INSTR(SUBSTR({1},{2}),{0})>0 THEN {2}-1 ELSE 0 END)", a[0], a[1], a[2]) : L("INSTR({1},{0})", a[0], a[1]);
                case "GETDATE": case "SYSDATETIME": case "CURRENT_TIMESTAMP": return Lexer.Lex(Now);
                case "GETUTCDATE": case "SYSUTCDATETIME": return Lexer.Lex("strftime('%Y-%m-%d %H:%M:%f','now')");
                case "NEWID": return Lexer.Lex("lower(substr(hex(randomblob(4)),1)||'-'||hex(randomblob(2))||'-4'||substr(hex(randomblob(2)),2)||'-a'||substr(hex(randomblob(2)),2)||'-'||hex(randomblob(6)))");
                case "SCOPE_IDENTITY": return Lexer.Lex("last_insert_rowid()");
                case "IDENT_CURRENT": return L("(SELECT seq FROM sqlite_sequence WHERE name = {0})", a[0]);
                case "COUNT_BIG": return L("COUNT({0})", inner);
                case "YEAR": return L("CAST(strftime('%Y',{0}) AS INTEGER)", a[0]);
                case "MONTH": return L("CAST(strftime('%m',{0}) AS INTEGER)", a[0]);
                case "DAY": return L("CAST(strftime('%d',{0}) AS INTEGER)", a[0]);
                case "ISNUMERIC": return L("(CASE WHEN CAST({0} AS REAL) || '' = {0} || '' OR CAST({0} AS INTEGER) || '' = {0} || '' THEN 1 ELSE 0 END)", a[0]);
                case "DATEPART":
                    switch (Unit(a[0]))
                    {
                        case "year": return L("CAST(strftime('%Y',{0}) AS INTEGER)", a[1]);
                        case "month": return L("CAST(strftime('%m',{0}) AS INTEGER)", a[1]);
                        case "hour": return L("CAST(strftime('%H',{0}) AS INTEGER)", a[1]);
                        case "minute": return L("CAST(strftime('%M',{0}) AS INTEGER)", a[1]);
                        case "second": return L("CAST(strftime('%S',{0}) AS INTEGER)", a[1]);
                        case "weekday": return L("(CAST(strftime('%w',{0}) AS INTEGER)+1)", a[1]);
                        default: return L("CAST(strftime('%d',{0}) AS INTEGER)", a[1]);
                    }
                case "DATEADD":
                    {
                        string u = Unit(a[0]);
                        string mul = u == "week" ? "*7" : u == "quarter" ? "*3" : u == "ms" ? "/1000.0" : "";
                        string unit = u == "week" ? "days" : u == "quarter" ? "months" : u == "ms" ? "seconds" : u + "s";
                        return L("strftime('%Y-%m-%d %H:%M:%f',{1},(({0})" + mul + ")||' " + unit + "')", a[1], a[2]);
                    }
                case "DATEDIFF":
                    {
                        switch (Unit(a[0]))
                        {
                            case "year": return L("(CAST(strftime('%Y',{1}) AS INTEGER)-CAST(strftime('%Y',{0}) AS INTEGER))", a[1], a[2]);
                            case "month": return L("((CAST(strftime('%Y',{1}) AS INTEGER)*12+CAST(strftime('%m',{1}) AS INTEGER))-(CAST(strftime('%Y',{0}) AS INTEGER)*12+CAST(strftime('%m',{0}) AS INTEGER)))", a[1], a[2]);
                            case "week": return L("CAST((julianday(date({1}))-julianday(date({0})))/7 AS INTEGER)", a[1], a[2]);
                            case "hour": return L("CAST((julianday(strftime('%Y-%m-%d %H:00:00',{1}))-julianday(strftime('%Y-%m-%d %H:00:00',{0})))*24+0.5 AS INTEGER)", a[1], a[2]);
                            case "minute": return L("CAST((julianday(strftime('%Y-%m-%d %H:%M:00',{1}))-julianday(strftime('%Y-%m-%d %H:%M:00',{0})))*1440+0.5 AS INTEGER)", a[1], a[2]);
                            case "second": return L("(CAST(strftime('%s',{1}) AS INTEGER)-CAST(strftime('%s',{0}) AS INTEGER))", a[1], a[2]);
                            case "ms": return L("CAST((julianday({1})-julianday({0}))*86400000 AS INTEGER)", a[1], a[2]);
                            default: return L("CAST(julianday(date({1}))-julianday(date({0})) AS INTEGER)", a[1], a[2]);
                        }
                    }
                case "CAST":
                    {
                        int asAt = inner.FindLastIndex(x => x.Is("AS"));
                        if (asAt < 0) return null;
                        var e = inner.GetRange(0, asAt); var type = inner.GetRange(asAt + 1, inner.Count - asAt - 1);
                        return Conv(type, e, null);
                    }
                case "CONVERT":
                    return Conv(a[0], a[1], a.Count > 2 ? a[2] : null);
                case "OBJECT_ID":
                    return L("(SELECT 1 FROM sqlite_master WHERE lower(name) = lower(replace(replace(replace({0},'dbo.',''),'[',''),']','')))", a[0]);
            }
            return null;
        }

        static List<Tok> Conv(List<Tok> type, List<Tok> e, List<Tok> style)
        {
            string n = type.Count > 0 ? type[0].Text.ToLowerInvariant() : "";
            if (IsTextType(type))
            {
                if (style != null && style.Count == 1)
                {
                    string fmt = null;
                    switch (style[0].Text)
                    {
                        case "101": fmt = "%m/%d/%Y"; break;
                        case "103": fmt = "%d/%m/%Y"; break;
                        case "104": fmt = "%d.%m.%Y"; break;
                        case "108": case "8": fmt = "%H:%M:%S"; break;
                        case "111": fmt = "%Y/%m/%d"; break;
                        case "112": fmt = "%Y%m%d"; break;
                        case "120": case "20": fmt = "%Y-%m-%d %H:%M:%S"; break;
                        case "121": case "21": case "126": fmt = "%Y-%m-%d %H:%M:%f"; break;
                    }
                    if (fmt != null) return Text(L("strftime('" + fmt + "',{0})", e));
                }
                var lenArg = type.FindIndex(x => x.Kind == TK.Num);
                if (lenArg > 0) return Text(L("SUBSTR(CAST({0} AS TEXT),1," + type[lenArg].Text + ")", e));
                return Text(L("CAST({0} AS TEXT)", e));
            }
            if (n == "date") return L("date({0})", e);
            if (n.Contains("date") || n == "time") return L("strftime('%Y-%m-%d %H:%M:%f',{0})", e);
            string st = SqliteType(type);
            if (st == null) return L("{0}", e);
            if (n == "bit") return L("(CASE WHEN CAST({0} AS INTEGER) <> 0 OR lower({0}) = 'true' THEN 1 ELSE 0 END)", e);
            return L("CAST({0} AS " + st + ")", e);
        }
    }
}
