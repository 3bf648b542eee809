// Part of the stand-in for Microsoft SQL Server (see Program.cs).
using System.Text;

// T-SQL → PostgreSQL, rule by rule; each rule names the code that sends such SQL.
// A batch is cut into statements, each rewritten on its tokens and run alone.
static class TSql
{
    // Database != null: CREATE/DROP DATABASE, which the stand-in runs itself.
    public sealed record Stmt(string Sql, List<string> Params, string Verb, string Database);

    enum K { Word, Quoted, Str, Num, Var, Op, Raw }

    sealed class T(K k, string s, bool sp)
    {
        public K K = k;
        public string S = s;
        public bool Sp = sp;  // whitespace before
    }

    static readonly HashSet<string> Reserved = new((
        "all and any array as asc both case cast check collate column constraint create current_date current_time " +
        "current_timestamp current_user default desc distinct do else end except false fetch for foreign from grant " +
        "group having in initially intersect into leading limit not null offset on only or order placing primary " +
        "references returning select session_user some symmetric table then to trailing true union unique user " +
        "using variadic when where window with").Split(' '));

    static readonly HashSet<string> TypeNames = new((
        "bit tinyint smallint int bigint nvarchar varchar nchar char ntext text datetime datetime2 smalldatetime " +
        "date time float real uniqueidentifier decimal numeric image varbinary binary money").Split(' '));

    public static string Lower(string s)
    {
        var c = s.ToCharArray();
        for (int i = 0; i < c.Length; i++) if (c[i] is >= 'A' and <= 'Z') c[i] = (char)(c[i] + 32);
        return new string(c);
    }

    // names: lower-cased identifier → its spelling in the T-SQL text (aliases first), to name result columns
    public static List<Stmt> Translate(string sql, Dictionary<string, string> names)
    {
        var toks = Lex(sql);
        for (int i = 1; i < toks.Count; i++)
            if (IsWord(toks[i - 1], "as") && toks[i].K is K.Word or K.Quoted or K.Str)
                names.TryAdd(Lower(toks[i].S.Replace("''", "'")), toks[i].S.Replace("''", "'"));
        foreach (var t in toks)
            if (t.K is K.Word or K.Quoted) names.TryAdd(Lower(t.S), t.S);
        return Split(toks).Select(Rewrite).ToList();
    }

    static bool IsWord(T t, string w) => t.K == K.Word && t.S.Equals(w, StringComparison.OrdinalIgnoreCase);
    static bool IsOp(List<T> s, int i, string op) => i >= 0 && i < s.Count && s[i].K == K.Op && s[i].S == op;
    static string W(List<T> s, int i) => i >= 0 && i < s.Count && s[i].K == K.Word ? Lower(s[i].S) : null;
    static T Raw(string s, bool sp = true) => new(K.Raw, s, sp);

    static List<T> Lex(string s)
    {
        var list = new List<T>();
        bool sp = false;
        for (int i = 0; i < s.Length;)
        {
            char c = s[i], d = i + 1 < s.Length ? s[i + 1] : '\0';
            int start = i;
            if (char.IsWhiteSpace(c)) { sp = true; i++; continue; }
            if (c == '-' && d == '-') { while (i < s.Length && s[i] != '\n') i++; sp = true; continue; }
            if (c == '/' && d == '*')
            {
                int e = s.IndexOf("*/", i + 2, StringComparison.Ordinal);
                i = e < 0 ? s.Length : e + 2;
                sp = true;
                continue;
            }
            K k;
            string text;
            if (c == '\'' || (c is 'N' or 'n' && d == '\''))
            {
                // N'…' is a plain string for PostgreSQL; '' escapes stay as they are
                if (c != '\'') i++;
                int b = ++i;
                while (i < s.Length && !(s[i] == '\'' && (i + 1 >= s.Length || s[i + 1] != '\''))) i += s[i] == '\'' ? 2 : 1;
                k = K.Str;
                text = s[b..Math.Min(i, s.Length)];
                i++;
            }
            else if (c is '[' or '"')
            {
                char close = c == '[' ? ']' : '"';
                var b = new StringBuilder();
                for (i++; i < s.Length; i++)
                {
                    if (s[i] == close && i + 1 < s.Length && s[i + 1] == close) { b.Append(close); i++; }
                    else if (s[i] == close) break;
                    else b.Append(s[i]);
                }
                i++;
                k = K.Quoted;
                text = b.ToString();
            }
            else if (char.IsDigit(c) || (c == '.' && char.IsDigit(d)))
            {
                while (i < s.Length && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                if (i + 1 < s.Length && s[i] is 'e' or 'E' && (char.IsDigit(s[i + 1]) ||
                    (s[i + 1] is '+' or '-' && i + 2 < s.Length && char.IsDigit(s[i + 2]))))
                    for (i += 2; i < s.Length && char.IsDigit(s[i]); i++) { }
                k = K.Num;
                text = s[start..i];
            }
            else if (c == '@' || char.IsLetter(c) || c is '_' or '#')
            {
                for (i++; i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] is '_' or '#' or '$' or '@'); i++) { }
                k = c == '@' ? K.Var : K.Word;
                text = s[start..i];
            }
            else
            {
                string two = s.Substring(i, Math.Min(2, s.Length - i));
                text = two is "<=" or ">=" or "<>" or "!=" or "!<" or "!>" or "||" ? two : c.ToString();
                i += text.Length;
                k = K.Op;
            }
            list.Add(new T(k, text, sp));
            sp = false;
        }
        return list;
    }

    // Statements end at ';' and before a top-level INSERT, UPDATE, DELETE, CREATE, DROP, ALTER or SELECT:
    // db/*.sql puts several statements in one batch, EF sends "insert … select [Id] …" as one command.
    static List<List<T>> Split(List<T> toks)
    {
        var all = new List<List<T>>();
        var cur = new List<T>();
        int depth = 0, selects = 0;
        bool values = false;
        for (int i = 0; i < toks.Count; i++)
        {
            var t = toks[i];
            if (t.K == K.Op && t.S == "(") depth++;
            if (t.K == K.Op && t.S == ")") depth--;
            bool cut = t.K == K.Op && t.S == ";" && depth == 0;
            if (!cut && depth == 0 && t.K == K.Word && cur.Count > 0)
            {
                string w = Lower(t.S), first = W(cur, 0), prev = cur[^1].K == K.Word ? Lower(cur[^1].S) : cur[^1].S;
                cut = w switch
                {
                    // not "union select" (nor "( select": depth > 0), not "insert into t (…) select …",
                    // but EF's "insert … values (…) select …"
                    "select" => prev is not ("union" or "all" or "except" or "intersect" or "as")
                                && (first != "insert" || values || selects > 0),
                    "insert" or "update" or "delete" => prev != "on",  // not "on delete cascade"
                    // not "alter table t drop column …", "alter table t alter column …"
                    "create" or "drop" or "alter" => first != "alter" || W(toks, i + 1) is "table" or "view" or "index",
                    _ => false,
                };
                if (w == "values") values = true;
                if (w == "select" && !cut) selects++;
            }
            if (cut)
            {
                if (cur.Count > 0) all.Add(cur);
                cur = new List<T>();
                values = false;
                selects = 0;
                if (t.K == K.Op) continue;
            }
            cur.Add(t);
        }
        if (cur.Count > 0) all.Add(cur);
        return all;
    }

    static int Close(List<T> s, int open)
    {
        for (int i = open, depth = 0; i < s.Count; i++)
        {
            if (IsOp(s, i, "(")) depth++;
            else if (IsOp(s, i, ")") && --depth == 0) return i;
        }
        return s.Count - 1;
    }

    static Stmt Rewrite(List<T> s)
    {
        string verb = W(s, 0) ?? "";
        // CREATE DATABASE x / DROP DATABASE [IF EXISTS] x: sqlcmd -Q from the set-up scripts
        if (verb is "create" or "drop" && W(s, 1) == "database")
            return new Stmt(null, new(), verb, s[^1].S);
        bool ddl = verb is "create" or "alter";

        for (int i = 0; i < s.Count; i++)
        {
            // [dbo]. / dbo. prefixes: EF ([dbo].[GruppiFunzionali]) and db/*.sql (dbo.name)
            if (s[i].K is K.Word or K.Quoted && Lower(s[i].S) == "dbo" && IsOp(s, i + 1, "."))
            {
                s.RemoveRange(i--, 2);
                continue;
            }
            // EF's identity read-back "where @@ROWCOUNT > 0 and [Id] = scope_identity()" → "where id = lastval()"
            if (s[i].K == K.Var && Lower(s[i].S) == "@@rowcount" && IsOp(s, i + 1, ">") && i + 3 < s.Count
                && s[i + 2].S == "0" && W(s, i + 3) == "and")
            {
                s.RemoveRange(i--, 4);
                continue;
            }
            if (W(s, i) == "scope_identity") s[i] = Raw("lastval", s[i].Sp);
        }

        // "insert [t](…)" (EF), "insert t values" → insert into; "delete [t] where" (EF) → delete from
        if (verb == "insert" && W(s, 1) != "into") s.Insert(1, Raw("into"));
        if (verb == "delete" && W(s, 1) != "from") s.Insert(1, Raw("from"));

        for (int i = 0; i < s.Count; i++)
        {
            // month(x), year(x), day(x): 002 Produzione, Sterile; datepart(DW, x) with Monday = 1 (Italian
            // DATEFIRST): 002 StatistichePersonale
            string w = W(s, i);
            if (w is "month" or "year" or "day" or "datepart" && IsOp(s, i + 1, "("))
            {
                int e = Close(s, i + 1), from = i + 2;
                bool sp = s[i].Sp;
                string part = w;
                if (w == "datepart")
                {
                    part = Lower(s[i + 2].S) switch
                    {
                        "dw" or "weekday" => "isodow", "yy" or "yyyy" => "year", "mm" or "m" => "month",
                        "dd" or "d" => "day", "hh" => "hour", "mi" or "n" => "minute", "ss" or "s" => "second",
                        var p => p,
                    };
                    from = i + 4;
                }
                s[e] = Raw(") as int)", false);
                s.RemoveRange(i, from - i);
                s.Insert(i, Raw($"cast(extract({part} from", sp));
            }
            // TOP (n) / TOP n → LIMIT n at the end of the same query level: EF's First/FirstOrDefault
            if (w == "top")
            {
                bool paren = IsOp(s, i + 1, "(");
                var n = s[paren ? i + 2 : i + 1];
                s.RemoveRange(i, paren ? 4 : 2);
                int e = i, depth = 0;
                for (; e < s.Count; e++)
                {
                    if (IsOp(s, e, "(")) depth++;
                    else if (IsOp(s, e, ")") && depth-- == 0) break;
                }
                n.Sp = true;
                s.InsertRange(e, new[] { Raw("limit"), n });
                i--;
            }
        }

        // Types in CAST(x AS type) (EF: CAST(1 AS bit)) and in CREATE/ALTER TABLE column definitions (db/*.sql)
        var casts = new Stack<bool>();
        for (int i = 0; i < s.Count; i++)
        {
            if (IsOp(s, i, "(")) casts.Push(W(s, i - 1) == "cast");
            else if (IsOp(s, i, ")") && casts.Count > 0) casts.Pop();
            string w = W(s, i);
            bool inCast = casts.Count > 0 && casts.Peek() && W(s, i - 1) == "as";
            bool column = ddl && w != null && TypeNames.Contains(w) && i > 0 && s[i - 1].K is K.Word or K.Quoted
                          && !Reserved.Contains(Lower(s[i - 1].S));
            if ((inCast && s[i].K is K.Word) || column) MapType(s, i);
            else if (ddl && w == "identity")  // int IDENTITY(1,1)
            {
                if (IsOp(s, i + 1, "(")) s.RemoveRange(i + 1, Close(s, i + 1) - i);
                s[i] = Raw("generated by default as identity");
            }
            else if (ddl && w is "clustered" or "nonclustered") s.RemoveAt(i--);
        }

        // Aliases: AS 'Db Rumore' (004 RiepilogoParziale) → "Db Rumore"; AS Name keeps its case in double quotes
        // unless the statement names it elsewhere too (EF's [Project1].[C1] must keep matching AS [C1])
        if (!ddl)
            for (int i = 1; i < s.Count; i++)
            {
                if (W(s, i - 1) != "as") continue;
                if (s[i].K == K.Str) s[i] = Raw(Quote(s[i].S.Replace("''", "'")));
                else if (s[i].K is K.Word or K.Quoted &&
                         s.Count(t => t.K is K.Word or K.Quoted && Lower(t.S) == Lower(s[i].S)) == 1)
                    s[i] = Raw(Quote(s[i].S));
            }

        // sp_executesql parameters: @name → $n, numbered per statement in order of first use
        var ps = new List<string>();
        for (int i = 0; i < s.Count; i++)
        {
            if (s[i].K != K.Var || s[i].S.StartsWith("@@")) continue;
            string n = s[i].S.ToLowerInvariant();
            if (!ps.Contains(n)) ps.Add(n);
            s[i] = Raw("$" + (ps.IndexOf(n) + 1), s[i].Sp);
        }
        return new Stmt(Emit(s, 0, s.Count), ps, verb, null);
    }

    // bit → smallint (read back as Boolean), nvarchar(n) → varchar(n), nvarchar(max) → text,
    // datetime/datetime2(n)/smalldatetime → timestamp, float → double precision, uniqueidentifier → uuid
    static void MapType(List<T> s, int i)
    {
        string name = Lower(s[i].S);
        int e = IsOp(s, i + 1, "(") ? Close(s, i + 1) : i;
        string args = e > i ? Emit(s, i + 1, e + 1) : "";
        bool max = args.Contains("max", StringComparison.OrdinalIgnoreCase);
        string type = name switch
        {
            "bit" or "tinyint" => "smallint",
            "nvarchar" or "varchar" or "nchar" or "char" => max ? "text" : "varchar" + args,
            "ntext" or "text" => "text",
            "datetime" or "datetime2" or "smalldatetime" => "timestamp",
            "float" => "double precision",
            "uniqueidentifier" => "uuid",
            "decimal" or "numeric" => "numeric" + args,
            "image" or "varbinary" or "binary" => "bytea",
            "money" => "numeric(19,4)",
            _ => name + args,
        };
        s.RemoveRange(i, e - i + 1);
        s.Insert(i, Raw(type));
    }

    static string Quote(string name) => "\"" + name.Replace("\"", "\"\"") + "\"";

    // [name] → name as PostgreSQL folds it (ASCII lower case; à stays), quoted only if it must be
    static string Ident(string name)
    {
        string l = Lower(name);
        bool plain = l.Length > 0 && !char.IsDigit(l[0]) && !Reserved.Contains(l)
                     && l.All(c => c is >= 'a' and <= 'z' or >= '0' and <= '9' or '_' or > '\u007f');
        return plain ? l : Quote(l);
    }

    static string Emit(List<T> s, int from, int to)
    {
        var b = new StringBuilder();
        for (int i = from; i < to; i++)
        {
            var t = s[i];
            // a space also between glued words: "turno = 3and (l.battuti = 1 …" (004 formRapportino)
            if (i > from && (t.Sp || (t.K != K.Op && s[i - 1].K != K.Op))) b.Append(' ');
            b.Append(t.K switch { K.Quoted => Ident(t.S), K.Str => "'" + t.S + "'", _ => t.S });
        }
        return b.ToString();
    }
}
