// SQL Server stand-in (not the real server): T-SQL text to MariaDB text. Only the constructs the project sends that
// MariaDB lacks are rewritten: [ ] names, dbo. prefixes, TOP, isnull, convert/cast (int, bit, numeric, varchar,
// datetime...), GETDATE, DATEADD/DATEDIFF/DATEPART, CHARINDEX, SUBSTRING from 0, LEN, + between strings, CONCAT,
// IIF, NEWID, @@ROWCOUNT/@@IDENTITY/SCOPE_IDENTITY(), OBJECT_ID, sys.objects/sys.triggers, INFORMATION_SCHEMA views
// of the current database, table hints, T-SQL column types and IDENTITY in CREATE/ALTER TABLE, #temp tables.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;

namespace SqlServerStandIn
{
    enum TT { Word, QIdent, Str, Num, Var, SysVar, Op, Semi }

    sealed class Tok
    {
        public TT T; public string S;
        public bool Done;              // already translated (CONCAT made from +)
        public Tok(TT t, string s) { T = t; S = s; }
        public bool Is(string w) => T == TT.Word && string.Equals(S, w, StringComparison.OrdinalIgnoreCase);
        public bool IsOp(string o) => T == TT.Op && S == o;
        public string U => S.ToUpperInvariant();
        public bool IsName => T == TT.Word || T == TT.QIdent;
        public override string ToString() => S;
        public static Tok W(string s) => new Tok(TT.Word, s);
        public static Tok O(string s) => new Tok(TT.Op, s);
        public static Tok Q(string s) => new Tok(TT.QIdent, s);
        public static Tok Str(string s) => new Tok(TT.Str, s);
    }

    /// <summary>What the translator needs to know about the running session.</summary>
    interface ITranslateContext
    {
        long RowCount { get; }
        object LastIdentity { get; }
        int TranCount { get; }
        string LastError { get; }
        int LastErrorNumber { get; }
        /// <summary>True when a column of that name holds text in some table of the current database.</summary>
        bool IsStringColumn(string name);
        bool IsStringVariable(string name);
        /// <summary>Declared T-SQL type of a variable (int, bit, varchar...), or null.</summary>
        string VariableType(string name);
    }

    static class TSql
    {
        public static List<Tok> Lex(string s)
        {
            var r = new List<Tok>(); int i = 0, n = s.Length;
            while (i < n)
            {
                char c = s[i];
                if (char.IsWhiteSpace(c)) { i++; continue; }
                if (c == '-' && i + 1 < n && s[i + 1] == '-') { while (i < n && s[i] != '\n') i++; continue; }
                if (c == '/' && i + 1 < n && s[i + 1] == '*')
                {
                    int depth = 0;
                    while (i < n)
                    {
                        if (s[i] == '/' && i + 1 < n && s[i + 1] == '*') { depth++; i += 2; }
                        else if (s[i] == '*' && i + 1 < n && s[i + 1] == '/') { depth--; i += 2; if (depth == 0) break; }
                        else i++;
                    }
                    continue;
                }
                if ((c == 'N' || c == 'n') && i + 1 < n && s[i + 1] == '\'') { i++; c = '\''; }
                if (c == '\'' || c == '[' || c == '"' || c == '`')
                {
                    char close = c == '[' ? ']' : c;
                    var sb = new StringBuilder(); i++;
                    while (i < n)
                    {
                        if (s[i] == close) { if (i + 1 < n && s[i + 1] == close) { sb.Append(close); i += 2; continue; } i++; break; }
                        sb.Append(s[i++]);
                    }
                    r.Add(new Tok(c == '\'' ? TT.Str : TT.QIdent, sb.ToString()));
                    continue;
                }
                if (c == '@')
                {
                    int st = i; i++;
                    bool sys = i < n && s[i] == '@'; if (sys) i++;
                    while (i < n && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '#' || s[i] == '$')) i++;
                    r.Add(new Tok(sys ? TT.SysVar : TT.Var, s.Substring(st, i - st)));
                    continue;
                }
                if (c == '#')
                {
                    int st = i; while (i < n && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '#')) i++;
                    r.Add(new Tok(TT.QIdent, s.Substring(st, i - st))); continue;
                }
                if (char.IsDigit(c) || c == '.' && i + 1 < n && char.IsDigit(s[i + 1]))
                {
                    int st = i;
                    if (c == '0' && i + 1 < n && (s[i + 1] == 'x' || s[i + 1] == 'X')) { i += 2; while (i < n && Uri.IsHexDigit(s[i])) i++; }
                    else
                    {
                        while (i < n && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                        if (i < n && (s[i] == 'e' || s[i] == 'E') && i + 1 < n && (char.IsDigit(s[i + 1]) || s[i + 1] == '-' || s[i + 1] == '+'))
                        { i += 2; while (i < n && char.IsDigit(s[i])) i++; }
                    }
                    r.Add(new Tok(TT.Num, s.Substring(st, i - st))); continue;
                }
                if (char.IsLetter(c) || c == '_')
                {
                    int st = i; while (i < n && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '$' || s[i] == '#')) i++;
                    r.Add(new Tok(TT.Word, s.Substring(st, i - st))); continue;
                }
                if (c == ';') { r.Add(new Tok(TT.Semi, ";")); i++; continue; }
                string two = i + 1 < n ? s.Substring(i, 2) : "";
                if (two == "<>" || two == "!=" || two == ">=" || two == "<=" || two == "!<" || two == "!>" || two == "+=" || two == "-=" || two == "*=" || two == "/=" || two == "::" || two == ":=")
                { r.Add(new Tok(TT.Op, two)); i += 2; continue; }
                r.Add(new Tok(TT.Op, c.ToString())); i++;
            }
            return r;
        }

        /// <summary>MariaDB reserves these words; T-SQL lets them name columns and tables.</summary>
        static readonly HashSet<string> MariaReserved = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        {
            "ACCESSIBLE","ANALYZE","BOTH","CHANGE","CONDITION","DATABASES","DELAYED","DIV","DUAL","EACH","ELSEIF","ENCLOSED",
            "ESCAPED","EXIT","FORCE","IGNORE","INOUT","INTERVAL","ITERATE","KEYS","KILL","LEADING","LEAVE","LIMIT","LINEAR",
            "LINES","LOAD","LOCK","LONG","LOOP","MAXVALUE","MODIFIES","OPTIMIZE","OPTIONALLY","OUTFILE","PURGE","RANGE","READS",
            "REGEXP","RELEASE","RENAME","REPEAT","REQUIRE","RESIGNAL","RETURNING","RLIKE","ROWS","SCHEMAS","SENSITIVE","SEPARATOR",
            "SHOW","SIGNAL","SPATIAL","SQLSTATE","STARTING","TERMINATED","TRAILING","UNDO","UNLOCK","UNSIGNED","USAGE","WRITE","XOR",
            "ZEROFILL","ROW","RECURSIVE","OVER","WINDOW","INT1","INT2","INT3","INT4","INT8","SQL_BIG_RESULT","STRAIGHT_JOIN","SSL"
        };

        public static string Emit(List<Tok> toks)
        {
            var sb = new StringBuilder();
            for (int i = 0; i < toks.Count; i++)
            {
                var t = toks[i];
                if (i > 0)
                {
                    var p = toks[i - 1];
                    bool glue = p.IsOp(".") || t.IsOp(".") || t.IsOp("(") && (p.T == TT.Word || p.T == TT.QIdent);
                    if (!glue) sb.Append(' ');
                }
                switch (t.T)
                {
                    case TT.QIdent: sb.Append('`').Append(t.S.Replace("`", "``")).Append('`'); break;
                    case TT.Str: sb.Append('\'').Append(t.S.Replace("'", "''")).Append('\''); break;
                    default: sb.Append(t.S); break;
                }
            }
            return sb.ToString();
        }

        public static int Close(List<Tok> t, int open)
        {
            int d = 0;
            for (int i = open; i < t.Count; i++)
            {
                if (t[i].IsOp("(")) d++;
                else if (t[i].IsOp(")")) { d--; if (d == 0) return i; }
            }
            return t.Count - 1;
        }

        /// <summary>Arguments of a call whose '(' is at open, split at top-level commas.</summary>
        public static List<List<Tok>> Args(List<Tok> t, int open, out int close)
        {
            close = Close(t, open);
            var args = new List<List<Tok>>(); var cur = new List<Tok>(); int d = 0;
            for (int i = open + 1; i < close; i++)
            {
                if (t[i].IsOp("(")) d++; else if (t[i].IsOp(")")) d--;
                if (d == 0 && t[i].IsOp(",")) { args.Add(cur); cur = new List<Tok>(); continue; }
                cur.Add(t[i]);
            }
            if (cur.Count > 0 || args.Count > 0) args.Add(cur);
            return args;
        }

        static List<Tok> Lit(object v)
        {
            if (v == null || v is DBNull) return new List<Tok> { Tok.W("NULL") };
            if (v is string s) return new List<Tok> { Tok.Str(s) };
            return new List<Tok> { new Tok(TT.Num, Convert.ToString(v, CultureInfo.InvariantCulture)) };
        }

        /// <summary>SCOPE_IDENTITY() and @@IDENTITY are numeric(38,0) on SQL Server.</summary>
        static List<Tok> Identity(ITranslateContext ctx) => ctx.LastIdentity == null ? Raw("CAST(NULL AS DECIMAL(38,0))")
            : Raw("CAST(" + Convert.ToString(ctx.LastIdentity, CultureInfo.InvariantCulture) + " AS DECIMAL(38,0))");

        static List<Tok> Call(string fn, params List<Tok>[] args)
        {
            var r = new List<Tok> { Tok.W(fn), Tok.O("(") };
            for (int i = 0; i < args.Length; i++) { if (i > 0) r.Add(Tok.O(",")); r.AddRange(args[i]); }
            r.Add(Tok.O(")"));
            return r;
        }
        static List<Tok> Paren(List<Tok> x) { var r = new List<Tok> { Tok.O("(") }; r.AddRange(x); r.Add(Tok.O(")")); return r; }
        static List<Tok> L(params Tok[] t) => t.ToList();
        static List<Tok> Raw(string sql) => Lex(sql);

        // ---------------------------------------------------------------- types

        /// <summary>Reads a T-SQL type at i (name and optional arguments); returns the MariaDB column type.</summary>
        public static List<Tok> ColumnType(List<Tok> t, ref int i, out bool isString, out int varcharLen)
        {
            string name = t[i].S.ToLowerInvariant(); i++;
            var args = new List<string>();
            if (i < t.Count && t[i].IsOp("("))
            {
                var a = Args(t, i, out int close);
                foreach (var x in a) args.Add(string.Join("", x.Select(y => y.S)).ToLowerInvariant());
                i = close + 1;
            }
            if (name == "double" && i < t.Count && t[i].Is("precision")) i++;
            isString = false; varcharLen = 0;
            string firstArg = args.Count > 0 ? args[0] : null;
            bool max = firstArg == "max";
            string sql;
            switch (name)
            {
                case "varchar": case "nvarchar": case "char": case "nchar": case "sysname": case "character": case "national":
                    isString = true;
                    // A character type with no length gets length 1 in every context here, while
                    // SQL Server uses 1 only in declarations and 30 in CAST and CONVERT. As a
                    // result, CAST(x AS varchar) becomes CAST(x AS CHAR(1)).
                    int len = name == "sysname" ? 128 : firstArg == null ? (name.EndsWith("char") && !name.Contains("var") ? 1 : 1) : max ? -1 : int.Parse(firstArg);
                    if (firstArg == null && name.Contains("var")) len = 1;
                    if (len < 0 || len > 16000) sql = "LONGTEXT";
                    else { sql = (name.Contains("var") || name == "sysname" ? "VARCHAR(" : "CHAR(") + len + ")"; if (!name.Contains("var") && len > 255) sql = "VARCHAR(" + len + ")"; varcharLen = len; }
                    break;
                case "text": case "ntext": case "xml": case "sql_variant": isString = true; sql = "LONGTEXT"; break;
                case "varbinary": case "binary":
                    sql = max || firstArg == null && name == "varbinary" ? "LONGBLOB" : (int.Parse(firstArg ?? "1") > 8000 ? "LONGBLOB" : name.ToUpperInvariant() + "(" + (firstArg ?? "1") + ")"); break;
                case "image": sql = "LONGBLOB"; break;
                case "bit": sql = "TINYINT(1)"; break;
                case "tinyint": sql = "TINYINT UNSIGNED"; break;
                case "smallint": sql = "SMALLINT"; break;
                case "int": case "integer": sql = "INT"; break;
                case "bigint": sql = "BIGINT"; break;
                case "numeric": case "decimal": case "dec":
                    sql = "DECIMAL(" + (firstArg ?? "18") + "," + (args.Count > 1 ? args[1] : "0") + ")"; break;
                case "money": sql = "DECIMAL(19,4)"; break;
                case "smallmoney": sql = "DECIMAL(10,4)"; break;
                case "float": sql = firstArg != null && int.Parse(firstArg) <= 24 ? "FLOAT" : "DOUBLE"; break;
                case "real": sql = "FLOAT"; break;
                case "double": sql = "DOUBLE"; break;
                // All four map to DATETIME(3). That keeps only three fractional digits where SQL
                // Server's datetime2 allows up to seven, and datetimeoffset loses its offset.
                case "datetime": case "datetime2": case "smalldatetime": case "datetimeoffset": sql = "DATETIME(3)"; break;
                case "date": sql = "DATE"; break;
                case "time": sql = "TIME(3)"; break;
                case "uniqueidentifier": sql = "CHAR(36)"; break;
                // rowversion and timestamp become a plain BIGINT that nothing fills, unlike SQL
                // Server, which sets a new value on each insert and update.
                case "timestamp": case "rowversion": sql = "BIGINT"; break;
                default: sql = name.ToUpperInvariant() + (args.Count > 0 ? "(" + string.Join(",", args) + ")" : ""); break;
            }
            return Raw(sql);
        }

        /// <summary>Target of CAST ... AS for a T-SQL type, or a helper function for int and bit.</summary>
        static List<Tok> CastTo(List<Tok> type, List<Tok> expr, List<Tok> style)
        {
            int i = 0;
            string name = type[0].S.ToLowerInvariant();
            var mt = ColumnType(type, ref i, out bool isString, out int len);
            string m = Emit(mt);
            if (isString)
            {
                // A style on a conversion to text is always treated as a date format, even for a
                // numeric value, where SQL Server applies its float or money styles. Styles
                // missing from the DateStyle table give a plain CAST.
                if (style != null) return DateStyle(expr, style);
                return L(Tok.W("CAST"), Tok.O("(")).Concat(expr).Concat(Raw(m == "LONGTEXT" || len <= 0 ? "AS CHAR)" : "AS CHAR(" + len + "))")).ToList();
            }
            switch (name)
            {
                case "int": case "integer": case "smallint": case "tinyint": return Call("tsql.to_int", expr);
                case "bigint": return Call("tsql.to_bigint", expr);
                case "bit": return Call("tsql.to_bit", expr);
                case "datetime": case "smalldatetime": case "datetime2": case "date":
                    // Only styles 103 and 3 are read when converting to a date, and both take a
                    // four-digit year, while SQL Server's style 3 takes a two-digit year. Every
                    // other style is ignored here, though SQL Server parses by it.
                    if (style != null && int.TryParse(style[0].S, out int st) && (st == 103 || st == 3)) m = "__dmy";
                    if (m == "__dmy") return Call("STR_TO_DATE", expr, L(Tok.Str("%d/%m/%Y")));
                    return L(Tok.W("CAST"), Tok.O("(")).Concat(expr).Concat(Raw("AS " + (name == "date" ? "DATE" : "DATETIME(3)") + ")")).ToList();
                case "varbinary": case "binary": case "image": return L(Tok.W("CAST"), Tok.O("(")).Concat(expr).Concat(Raw("AS BINARY)")).ToList();
                case "uniqueidentifier": return L(Tok.W("CAST"), Tok.O("(")).Concat(expr).Concat(Raw("AS CHAR(36))")).ToList();
            }
            return L(Tok.W("CAST"), Tok.O("(")).Concat(expr).Concat(L(Tok.W("AS"))).Concat(mt).Concat(L(Tok.O(")"))).ToList();
        }

        static List<Tok> DateStyle(List<Tok> expr, List<Tok> style)
        {
            int st = int.TryParse(style.Count > 0 ? style[0].S : "0", out int x) ? x : 0;
            string f = st switch
            {
                1 => "%m/%d/%y", 101 => "%m/%d/%Y", 3 => "%d/%m/%y", 103 => "%d/%m/%Y", 104 => "%d.%m.%Y", 105 => "%d-%m-%Y",
                108 or 8 => "%H:%i:%s", 112 => "%Y%m%d", 111 => "%Y/%m/%d", 120 or 20 => "%Y-%m-%d %H:%i:%s",
                121 or 21 or 126 => "%Y-%m-%d %H:%i:%s.%f", 23 => "%Y-%m-%d", _ => null
            };
            if (f == null) return L(Tok.W("CAST"), Tok.O("(")).Concat(expr).Concat(Raw("AS CHAR)")).ToList();
            return Call("DATE_FORMAT", expr, L(Tok.Str(f)));
        }

        static string Unit(string part)
        {
            switch (part.ToLowerInvariant())
            {
                case "yy": case "yyyy": case "year": return "YEAR";
                case "qq": case "q": case "quarter": return "QUARTER";
                case "mm": case "m": case "month": return "MONTH";
                case "wk": case "ww": case "week": return "WEEK";
                case "hh": case "hour": return "HOUR";
                case "mi": case "n": case "minute": return "MINUTE";
                case "ss": case "s": case "second": return "SECOND";
                case "ms": case "millisecond": return "MILLISECOND";
                case "dw": case "weekday": return "WEEKDAY";
                case "dy": case "y": case "dayofyear": return "DAYOFYEAR";
                // Parts not listed, such as microsecond, nanosecond or iso_week, fall to DAY here
                // instead of their own unit.
                default: return "DAY";
            }
        }

        /// <summary>A date argument: the integers T-SQL takes as days since 1900-01-01 become dates.</summary>
        static List<Tok> DateArg(List<Tok> a)
        {
            if (a.Count == 1 && a[0].T == TT.Num)
                return Raw($"(CAST('1900-01-01' AS DATETIME(3)) + INTERVAL {a[0].S} DAY)");
            if (a.Count == 2 && a[0].IsOp("-") && a[1].T == TT.Num)
                return Raw($"(CAST('1900-01-01' AS DATETIME(3)) - INTERVAL {a[1].S} DAY)");
            return a;
        }

        // ---------------------------------------------------------------- statements

        /// <summary>Translates one statement's tokens.</summary>
        public static List<Tok> Translate(List<Tok> t, ITranslateContext ctx)
        {
            t = Names(t);
            t = Concat(t, ctx);
            t = Functions(t, ctx);
            t = Top(t);
            return t;
        }

        /// <summary>dbo. prefixes, db..name, sys.* and INFORMATION_SCHEMA views, table hints, MariaDB-reserved names.</summary>
        static List<Tok> Names(List<Tok> t)
        {
            var r = new List<Tok>();
            for (int i = 0; i < t.Count; i++)
            {
                var k = t[i];
                if (k.IsName && k.S.Equals("dbo", StringComparison.OrdinalIgnoreCase) && i + 1 < t.Count && t[i + 1].IsOp(".")) { i++; continue; }
                if (k.IsOp(".") && i + 1 < t.Count && t[i + 1].IsOp(".")) continue;
                if (k.IsName && i + 2 < t.Count && t[i + 1].IsOp(".") && t[i + 2].IsName)
                {
                    string owner = k.S.ToLowerInvariant(), obj = t[i + 2].S.ToLowerInvariant();
                    string view = null;
                    if (owner == "sys" || owner == "information_schema")
                    {
                        view = (owner, obj) switch
                        {
                            ("sys", "objects") or ("sys", "all_objects") => SysObjects,
                            ("sys", "procedures") => "(SELECT * FROM " + SysObjects + " o WHERE type = 'P')",
                            ("sys", "tables") => "(SELECT * FROM " + SysObjects + " o WHERE type = 'U')",
                            ("sys", "views") => "(SELECT * FROM " + SysObjects + " o WHERE type = 'V')",
                            ("sys", "triggers") => "(SELECT * FROM " + SysObjects + " o WHERE type = 'TR')",
                            ("information_schema", "columns") => InformationSchemaColumns,
                            ("information_schema", "tables") => "(SELECT * FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE())",
                            ("information_schema", "routines") => "(SELECT * FROM information_schema.ROUTINES WHERE ROUTINE_SCHEMA = DATABASE())",
                            ("information_schema", "views") => "(SELECT * FROM information_schema.VIEWS WHERE TABLE_SCHEMA = DATABASE())",
                            _ => null
                        };
                    }
                    if (view != null)
                    {
                        r.AddRange(Raw(view));
                        i += 2;
                        bool aliased = i + 1 < t.Count && (t[i + 1].Is("AS") || t[i + 1].T == TT.QIdent || t[i + 1].T == TT.Word && !ClauseWords.Contains(t[i + 1].S));
                        if (!aliased) r.Add(Tok.Q(t[i].S));
                        continue;
                    }
                }
                if (k.T == TT.Word && k.S.Equals("sysobjects", StringComparison.OrdinalIgnoreCase) && (i == 0 || !t[i - 1].IsOp(".")))
                {
                    r.AddRange(Raw("(SELECT object_id AS id, name, type AS xtype FROM " + SysObjects + " o)"));
                    bool aliased = i + 1 < t.Count && (t[i + 1].Is("AS") || t[i + 1].T == TT.Word && !ClauseWords.Contains(t[i + 1].S));
                    if (!aliased) r.Add(Tok.Q("sysobjects"));
                    continue;
                }
                // WITH (NOLOCK) and (NOLOCK) table hints
                if ((k.Is("WITH") && i + 1 < t.Count && t[i + 1].IsOp("(") && i + 2 < t.Count && Hints.Contains(t[i + 2].S)))
                { i = Close(t, i + 1); continue; }
                if (k.IsOp("(") && i + 1 < t.Count && t[i + 1].T == TT.Word && Hints.Contains(t[i + 1].S) && i > 0 && t[i - 1].IsName)
                { i = Close(t, i); continue; }
                if (k.T == TT.Word && MariaReserved.Contains(k.S) && !(i + 1 < t.Count && t[i + 1].IsOp("(")))
                { r.Add(Tok.Q(k.S)); continue; }
                // COLLATE and its collation name are dropped, so comparisons use MariaDB's
                // collation for the column rather than the one the statement names.
                if (k.Is("COLLATE") && i + 1 < t.Count) { i++; continue; }
                r.Add(k);
            }
            return r;
        }

        static readonly HashSet<string> Hints = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { "NOLOCK", "ROWLOCK", "UPDLOCK", "HOLDLOCK", "READPAST", "TABLOCK", "TABLOCKX", "READUNCOMMITTED", "READCOMMITTED", "PAGLOCK", "XLOCK", "NOWAIT", "SERIALIZABLE" };

        static readonly HashSet<string> ClauseWords = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { "WHERE", "ORDER", "GROUP", "HAVING", "JOIN", "INNER", "LEFT", "RIGHT", "FULL", "CROSS", "OUTER", "ON", "UNION", "EXCEPT", "INTERSECT", "SELECT", "INSERT", "UPDATE", "DELETE", "SET", "IF", "ELSE", "BEGIN", "END", "WITH", "DECLARE", "EXEC", "EXECUTE", "RETURN", "FOR", "OPTION", "AND", "OR", "THEN", "WHEN", "LIMIT", "DROP", "CREATE", "ALTER", "PRINT", "WHILE", "TRUNCATE", "COMMIT", "ROLLBACK" };

        /// <summary>Columns of the current database with the T-SQL type names the stand-in's text columns were made from
        /// (nvarchar, nchar; nvarchar with length -1 for the long ones).</summary>
        const string InformationSchemaColumns =
            "(SELECT TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, COLUMN_NAME, ORDINAL_POSITION, COLUMN_DEFAULT, IS_NULLABLE, " +
            "CASE DATA_TYPE WHEN 'varchar' THEN 'nvarchar' WHEN 'char' THEN 'nchar' WHEN 'longtext' THEN 'nvarchar' ELSE DATA_TYPE END AS DATA_TYPE, " +
            "CASE DATA_TYPE WHEN 'longtext' THEN -1 ELSE CHARACTER_MAXIMUM_LENGTH END AS CHARACTER_MAXIMUM_LENGTH, CHARACTER_OCTET_LENGTH, " +
            "NUMERIC_PRECISION, NUMERIC_SCALE, DATETIME_PRECISION, CHARACTER_SET_NAME, COLLATION_NAME " +
            "FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE())";

        /// <summary>Objects of the current database as sys.objects shows them (object_id, name, type).</summary>
        public const string SysObjects =
            "(SELECT CRC32(CONCAT(TABLE_SCHEMA,'.',LOWER(TABLE_NAME))) AS object_id, TABLE_NAME AS name, CASE TABLE_TYPE WHEN 'VIEW' THEN 'V' ELSE 'U' END AS type " +
            "FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE() " +
            "UNION ALL SELECT CRC32(CONCAT(db,'.',LOWER(name))), name, type FROM tsql.routines WHERE db = DATABASE())";

        /// <summary>Bare object name of a T-SQL name such as N'[dbo].[x]' or 'db.dbo.x'.</summary>
        public static string ObjectName(string s)
        {
            var parts = s.Split('.');
            return parts[parts.Length - 1].Trim().Trim('[', ']', '"');
        }

        /// <summary>TOP n (and TOP (n)) after SELECT/UPDATE/DELETE becomes LIMIT n at the end of that query.</summary>
        static List<Tok> Top(List<Tok> t)
        {
            for (int i = 0; i < t.Count; i++)
            {
                if (!t[i].Is("TOP")) continue;
                int s = i - 1;
                while (s >= 0 && (t[s].Is("DISTINCT") || t[s].Is("ALL"))) s--;
                if (s < 0 || !(t[s].Is("SELECT") || t[s].Is("UPDATE") || t[s].Is("DELETE"))) continue;
                List<Tok> n; int after;
                if (t[i + 1].IsOp("(")) { int c = Close(t, i + 1); n = t.GetRange(i + 2, c - i - 2); after = c + 1; }
                else { n = new List<Tok> { t[i + 1] }; after = i + 2; }
                // PERCENT is dropped and n is used as a row count, unlike SQL Server, which
                // returns that percentage of the rows.
                if (after < t.Count && t[after].Is("PERCENT")) after++;
                // end of this query: the ')' closing its level, or the end
                int d = 0, end = t.Count;
                for (int j = after; j < t.Count; j++)
                {
                    if (t[j].IsOp("(")) d++;
                    else if (t[j].IsOp(")")) { if (d == 0) { end = j; break; } d--; }
                    else if (d == 0 && (t[j].T == TT.Semi || t[j].Is("UNION") || t[j].Is("EXCEPT") || t[j].Is("INTERSECT"))) { end = j; break; }
                }
                var lim = new List<Tok> { Tok.W("LIMIT") }; lim.AddRange(n);
                bool union = end < t.Count && (t[end].Is("UNION") || t[end].Is("EXCEPT") || t[end].Is("INTERSECT"));
                if (union) lim.Add(Tok.O(")"));
                t.InsertRange(end, lim);
                t.RemoveRange(i, after - i);
                if (union) t.Insert(s, Tok.O("("));
            }
            return t;
        }

        static readonly HashSet<string> StringFns = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { "REPLACE", "SUBSTRING", "LEFT", "RIGHT", "LTRIM", "RTRIM", "TRIM", "UPPER", "LOWER", "REPLICATE", "SPACE", "STUFF", "CHAR", "NCHAR", "CONCAT", "FORMAT", "STR", "REVERSE", "QUOTENAME", "DB_NAME", "NEWID" };

        /// <summary>Is the operand t[a..b) text (so that + around it joins strings)?</summary>
        static bool IsStringOperand(List<Tok> t, int a, int b, ITranslateContext ctx)
        {
            if (b - a <= 0) return false;
            var f = t[a];
            if (b - a == 1)
            {
                if (f.T == TT.Str) return true;
                if (f.T == TT.Var) return ctx.IsStringVariable(f.S);
                if (f.IsName) return ctx.IsStringColumn(f.S);
                return false;
            }
            if (f.IsOp("(") && Close(t, a) == b - 1)
            {
                // a parenthesised operand: any of its additive parts
                return SplitAdditive(t, a + 1, b - 1).Any(p => IsStringOperand(t, p.a, p.b, ctx));
            }
            if (f.Is("CASE"))
            {
                for (int i = a; i < b; i++) if ((t[i].Is("THEN") || t[i].Is("ELSE")) && i + 1 < b && t[i + 1].T == TT.Str) return true;
                return false;
            }
            if (f.T == TT.Word && a + 1 < b && t[a + 1].IsOp("("))
            {
                if (StringFns.Contains(f.S)) return true;
                if ((f.Is("CONVERT") || f.Is("CAST") || f.Is("TRY_CONVERT") || f.Is("TRY_CAST")))
                {
                    string all = string.Join(" ", t.GetRange(a, b - a).Select(x => x.S)).ToLowerInvariant();
                    return all.Contains("char") || all.Contains("text");
                }
                if (f.Is("ISNULL") || f.Is("COALESCE") || f.Is("IFNULL") || f.Is("IIF"))
                {
                    var args = Args(t, a + 1, out _);
                    return args.Any(x => { var l = x; return IsStringOperand(l, 0, l.Count, ctx); });
                }
                return false;
            }
            // qualified column a.b
            if (b - a == 3 && t[a + 1].IsOp(".") && t[a + 2].IsName) return ctx.IsStringColumn(t[a + 2].S);
            if (b - a == 5 && t[a + 1].IsOp(".") && t[a + 3].IsOp(".") && t[a + 4].IsName) return ctx.IsStringColumn(t[a + 4].S);
            return false;
        }

        static readonly HashSet<string> ExprStop = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { "SELECT","FROM","WHERE","AND","OR","NOT","ON","AS","THEN","ELSE","WHEN","END","SET","LIKE","IN","IS","BETWEEN","ORDER","GROUP","BY","HAVING","VALUES","UNION","INTO","JOIN","DESC","ASC","EXISTS","TOP","DISTINCT","ALL","NULL_","ESCAPE","OUTPUT","CASE_" };

        /// <summary>Operands of one expression run [a,b): pieces between top-level + and - signs.</summary>
        static List<(int a, int b, string op)> SplitAdditive(List<Tok> t, int a, int b)
        {
            var r = new List<(int, int, string)>(); int st = a, d = 0, cs = 0; string op = null;
            for (int i = a; i < b; i++)
            {
                if (t[i].IsOp("(")) d++; else if (t[i].IsOp(")")) d--;
                else if (t[i].Is("CASE")) cs++; else if (t[i].Is("END") && cs > 0) cs--;
                else if (d == 0 && cs == 0 && (t[i].IsOp("+") || t[i].IsOp("-")) && i > st)
                { r.Add((st, i, op)); op = t[i].S; st = i + 1; }
            }
            r.Add((st, b, op));
            return r;
        }

        /// <summary>+ between strings becomes CONCAT(...), at every nesting level.</summary>
        static List<Tok> Concat(List<Tok> t, ITranslateContext ctx)
        {
            var r = new List<Tok>();
            int i = 0;
            while (i < t.Count)
            {
                // an expression run: tokens up to a stop word, comma, comparison, ')' or ';' at this level
                int st = i, d = 0, cs = 0, j = i;
                for (; j < t.Count; j++)
                {
                    var k = t[j];
                    if (k.IsOp("(")) d++;
                    else if (k.IsOp(")")) { if (d == 0) break; d--; }
                    else if (k.Is("CASE")) cs++;
                    else if (k.Is("END") && cs > 0) cs--;
                    else if (d == 0 && cs == 0 && (k.T == TT.Semi || k.IsOp(",") || k.IsOp("=") || k.IsOp("<") || k.IsOp(">") || k.IsOp("<>") || k.IsOp("!=") || k.IsOp(">=") || k.IsOp("<=") || k.IsOp("+=") || k.IsOp("-=")
                        || k.T == TT.Word && ExprStop.Contains(k.S))) break;
                }
                if (j == st)
                {
                    r.Add(t[j]); i = j + 1; continue;
                }
                var parts = SplitAdditive(t, st, j);
                bool concat = parts.Count > 1 && parts.All(p => p.op == null || p.op == "+") && parts.Any(p => IsStringOperand(t, p.a, p.b, ctx));
                if (concat)
                {
                    r.Add(new Tok(TT.Word, "CONCAT") { Done = true }); r.Add(Tok.O("("));
                    for (int p = 0; p < parts.Count; p++)
                    {
                        if (p > 0) r.Add(Tok.O(","));
                        r.AddRange(ConcatInner(t.GetRange(parts[p].a, parts[p].b - parts[p].a), ctx));
                    }
                    r.Add(Tok.O(")"));
                }
                else r.AddRange(ConcatInner(t.GetRange(st, j - st), ctx));
                i = j;
            }
            return r;
        }

        /// <summary>Recurses into the parentheses and CASE bodies of one operand run.</summary>
        static List<Tok> ConcatInner(List<Tok> t, ITranslateContext ctx)
        {
            var r = new List<Tok>();
            for (int i = 0; i < t.Count; i++)
            {
                if (t[i].IsOp("("))
                {
                    int c = Close(t, i);
                    r.Add(t[i]); r.AddRange(Concat(t.GetRange(i + 1, c - i - 1), ctx)); if (c < t.Count && c > i) r.Add(t[c]);
                    i = c; continue;
                }
                if (t[i].Is("CASE"))
                {
                    int d = 0, e = i;
                    for (; e < t.Count; e++) { if (t[e].Is("CASE")) d++; else if (t[e].Is("END")) { d--; if (d == 0) break; } }
                    r.Add(t[i]);
                    // inside CASE: split at WHEN/THEN/ELSE and translate each piece
                    var inner = t.GetRange(i + 1, Math.Max(0, e - i - 1));
                    int s = 0;
                    for (int k = 0; k <= inner.Count; k++)
                    {
                        int dd = 0;
                        for (int q = s; q < k; q++) { if (inner[q].IsOp("(")) dd++; else if (inner[q].IsOp(")")) dd--; }
                        if (k == inner.Count || dd == 0 && (inner[k].Is("WHEN") || inner[k].Is("THEN") || inner[k].Is("ELSE")) && !NestedCase(inner, s, k))
                        {
                            r.AddRange(Concat(inner.GetRange(s, k - s), ctx));
                            if (k < inner.Count) r.Add(inner[k]);
                            s = k + 1;
                        }
                    }
                    if (e < t.Count) r.Add(t[e]);
                    i = e; continue;
                }
                r.Add(t[i]);
            }
            return r;
        }

        static bool NestedCase(List<Tok> t, int a, int b)
        {
            int d = 0; for (int i = a; i < b; i++) { if (t[i].Is("CASE")) d++; else if (t[i].Is("END")) d--; }
            return d > 0;
        }

        /// <summary>T-SQL functions and system variables, innermost first.</summary>
        static List<Tok> Functions(List<Tok> t, ITranslateContext ctx)
        {
            var r = new List<Tok>();
            for (int i = 0; i < t.Count; i++)
            {
                var k = t[i];
                if (k.T == TT.SysVar)
                {
                    switch (k.U)
                    {
                        case "@@ROWCOUNT": r.AddRange(Lit(ctx.RowCount)); break;
                        case "@@IDENTITY": r.AddRange(Identity(ctx)); break;
                        case "@@TRANCOUNT": r.AddRange(Lit(ctx.TranCount)); break;
                        case "@@ERROR": r.AddRange(Lit(ctx.LastErrorNumber)); break;
                        case "@@SPID": r.AddRange(Raw("CONNECTION_ID()")); break;
                        case "@@VERSION": r.AddRange(Lit("Microsoft SQL Server stand-in on MariaDB")); break;
                        case "@@SERVERNAME": r.AddRange(Lit(Program.ServerName)); break;
                        // @@DATEFIRST is always 7 here, while SQL Server reports the current SET
                        // DATEFIRST value.
                        case "@@DATEFIRST": r.AddRange(Lit(7)); break;
                        // Any other system variable, such as @@FETCH_STATUS or @@NESTLEVEL, reads
                        // as 0 here, whatever its SQL Server value would be.
                        default: r.AddRange(Lit(0)); break;
                    }
                    continue;
                }
                if (k.T == TT.Var)
                {
                    // int and bit variables keep their type in results (MariaDB variables are BIGINT)
                    string vt = ctx.VariableType(k.S);
                    if (vt == "int" || vt == "smallint" || vt == "tinyint") { r.AddRange(Call("tsql.to_int", L(k))); continue; }
                    if (vt == "bit") { r.AddRange(Call("tsql.to_bit", L(k))); continue; }
                }
                if (k.Is("CURRENT_TIMESTAMP") && !(i + 1 < t.Count && t[i + 1].IsOp("("))) { r.AddRange(Raw("NOW(3)")); continue; }
                if (!(k.T == TT.Word && i + 1 < t.Count && t[i + 1].IsOp("(")) || k.Done || (i > 0 && t[i - 1].IsOp(".") && !(i > 1 && t[i - 2].Is("tsql"))))
                { r.Add(k); continue; }
                var args = Args(t, i + 1, out int close);
                List<Tok> A(int n) => n < args.Count ? Functions(args[n], ctx) : new List<Tok>();
                List<Tok> rep = null;
                switch (k.U)
                {
                    case "ISNULL": rep = Call("IFNULL", A(0), A(1)); break;
                    case "GETDATE": rep = Raw("NOW(3)"); break;
                    case "GETUTCDATE": rep = Raw("UTC_TIMESTAMP(3)"); break;
                    case "SYSDATETIME": rep = Raw("NOW(6)"); break;
                    case "NEWID": rep = Raw("UUID()"); break;
                    case "IIF": rep = Call("IF", A(0), A(1), A(2)); break;
                    case "LEN": rep = Call("CHAR_LENGTH", Call("RTRIM", A(0))); break;
                    // LENGTH counts bytes in the column's MariaDB character set, while SQL
                    // Server's DATALENGTH counts two bytes a character for nvarchar, so results
                    // differ for Unicode text.
                    case "DATALENGTH": rep = Call("LENGTH", A(0)); break;
                    case "REPLICATE": rep = Call("REPEAT", A(0), A(1)); break;
                    case "CHARINDEX": rep = args.Count > 2 ? Call("LOCATE", A(0), A(1), A(2)) : Call("LOCATE", A(0), A(1)); break;
                    case "CONCAT": { var all = new List<List<Tok>> { L(Tok.Str("")) }; for (int a = 0; a < args.Count; a++) all.Add(A(a)); rep = Call("CONCAT_WS", all.ToArray()); break; }
                    case "SUBSTRING":
                        if (args.Count == 3)
                        {
                            var start = Paren(A(1)); var length = Paren(A(2));
                            rep = Call("SUBSTRING", A(0), Call("GREATEST", start, L(new Tok(TT.Num, "1"))),
                                L(Tok.O("(")).Concat(length).Concat(L(Tok.O("+"))).Concat(Call("LEAST", start, L(new Tok(TT.Num, "1")))).Concat(Raw("- 1)")).ToList());
                        }
                        break;
                    // SCOPE_IDENTITY gives the same value as @@IDENTITY here, while on SQL Server
                    // it leaves out identities made by triggers and other scopes.
                    case "SCOPE_IDENTITY": rep = Identity(ctx); break;
                    case "COUNT": rep = Call("tsql.to_int", L(k, t[i + 1]).Concat(args.Count == 1 ? Functions(args[0], ctx) : new List<Tok>()).Concat(L(t[close])).ToList()); break;
                    case "COUNT_BIG": rep = L(Tok.W("COUNT"), t[i + 1]).Concat(args.Count == 1 ? Functions(args[0], ctx) : new List<Tok>()).Concat(L(t[close])).ToList(); break;
                    case "ERROR_MESSAGE": rep = Lit(ctx.LastError); break;
                    case "ERROR_NUMBER": rep = Lit(ctx.LastErrorNumber); break;
                    // ERROR_SEVERITY and ERROR_STATE are fixed at 16 and 1 here, whatever error
                    // was raised.
                    case "ERROR_SEVERITY": rep = Lit(16); break;
                    case "ERROR_STATE": rep = Lit(1); break;
                    case "DB_NAME": rep = Raw("DATABASE()"); break;
                    // This pattern accepts only plain decimal numbers. SQL Server's ISNUMERIC also
                    // returns 1 for forms such as a currency sign or exponent notation like 1e5.
                    case "ISNUMERIC": rep = L(Tok.O("(")).Concat(A(0)).Concat(L(Tok.W("REGEXP"), Tok.Str("^[[:space:]]*[-+]?([0-9]+[.]?[0-9]*|[.][0-9]+)[[:space:]]*$"))).Concat(L(Tok.O(")"))).ToList(); break;
                    case "OBJECT_ID":
                    {
                        // An argument that is not a single string literal, such as a variable,
                        // gives NULL here, unlike SQL Server, which evaluates it. A found name
                        // yields the CRC32 id from SysObjects.
                        var nm = args.Count > 0 && args[0].Count == 1 && args[0][0].T == TT.Str ? ObjectName(args[0][0].S) : null;
                        rep = nm == null ? Raw("NULL") : L(Tok.O("(")).Concat(Raw("SELECT object_id FROM " + SysObjects + " o WHERE name =")).Concat(L(Tok.Str(nm)))
                            .Concat(Raw("LIMIT 1)")).ToList();
                        break;
                    }
                    case "IDENT_CURRENT":
                    {
                        var nm = args.Count > 0 && args[0].Count == 1 && args[0][0].T == TT.Str ? ObjectName(args[0][0].S) : "";
                        rep = L(Tok.O("(")).Concat(Raw("SELECT AUTO_INCREMENT - 1 FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME =")).Concat(L(Tok.Str(nm))).Concat(Raw(")")).ToList();
                        break;
                    }
                    case "CONVERT": case "TRY_CONVERT":
                        // TRY_CONVERT and TRY_CAST are translated exactly like CONVERT and CAST,
                        // so nothing here adds SQL Server's NULL on a failed conversion.
                        if (args.Count >= 2) rep = CastTo(args[0], A(1), args.Count > 2 ? args[2] : null);
                        break;
                    case "CAST": case "TRY_CAST":
                        if (args.Count == 1)
                        {
                            var inner = args[0]; int asAt = -1, d = 0;
                            for (int q = 0; q < inner.Count; q++) { if (inner[q].IsOp("(")) d++; else if (inner[q].IsOp(")")) d--; else if (d == 0 && inner[q].Is("AS")) asAt = q; }
                            if (asAt > 0) rep = CastTo(inner.GetRange(asAt + 1, inner.Count - asAt - 1), Functions(inner.GetRange(0, asAt), ctx), null);
                        }
                        break;
                    case "DATEADD":
                        if (args.Count == 3)
                        {
                            string u = Unit(args[0][0].S);
                            if (u == "MILLISECOND") rep = L(Tok.O("(")).Concat(DateArg(A(2))).Concat(L(Tok.O("+"), Tok.W("INTERVAL"), Tok.O("("))).Concat(A(1)).Concat(Raw(") * 1000 MICROSECOND)")).ToList();
                            else rep = L(Tok.O("(")).Concat(DateArg(A(2))).Concat(L(Tok.O("+"), Tok.W("INTERVAL"), Tok.O("("))).Concat(A(1)).Concat(L(Tok.O(")"), Tok.W(u == "WEEKDAY" || u == "DAYOFYEAR" ? "DAY" : u), Tok.O(")"))).ToList();
                        }
                        break;
                    case "DATEDIFF":
                        if (args.Count == 3)
                        {
                            string u = Unit(args[0][0].S);
                            var a = DateArg(A(1)); var b = DateArg(A(2));
                            // Only YEAR, MONTH and the day units count boundaries crossed, as SQL
                            // Server does. The rest use TIMESTAMPDIFF, which counts whole units,
                            // so hours from 10:59 to 11:01 give 0 here and 1 on SQL Server.
                            rep = u switch
                            {
                                "YEAR" => L(Tok.O("(")).Concat(Call("YEAR", b)).Concat(L(Tok.O("-"))).Concat(Call("YEAR", a)).Concat(L(Tok.O(")"))).ToList(),
                                "MONTH" => Raw("(").Concat(Call("PERIOD_DIFF", Call("EXTRACT_YM", b), Call("EXTRACT_YM", a))).Concat(Raw(")")).ToList(),
                                "DAY" or "WEEKDAY" or "DAYOFYEAR" => Call("DATEDIFF", b, a),
                                _ => Call("TIMESTAMPDIFF", L(Tok.W(u == "MILLISECOND" ? "MICROSECOND" : u)), a, b)
                            };
                            if (u == "MONTH")
                            {
                                rep = L(Tok.O("(")).Concat(L(Tok.O("("))).Concat(Call("YEAR", b)).Concat(Raw("* 12 +")).Concat(Call("MONTH", b)).Concat(L(Tok.O(")"), Tok.O("-"), Tok.O("(")))
                                    .Concat(Call("YEAR", a)).Concat(Raw("* 12 +")).Concat(Call("MONTH", a)).Concat(Raw("))")).ToList();
                            }
                            if (u == "MILLISECOND") rep = L(Tok.O("(")).Concat(rep).Concat(Raw("DIV 1000)")).ToList();
                        }
                        break;
                    case "DATEPART": case "DATENAME":
                        if (args.Count == 2)
                        {
                            string u = Unit(args[0][0].S);
                            // DATENAME returns the same numbers as DATEPART here instead of names
                            // such as the month name. Week numbers come from MariaDB's WEEK, which
                            // in its default mode can give 0 in early January, where SQL Server
                            // starts at 1.
                            rep = u switch
                            {
                                "WEEKDAY" => Call("DAYOFWEEK", DateArg(A(1))),
                                "DAYOFYEAR" => Call("DAYOFYEAR", DateArg(A(1))),
                                "MILLISECOND" => L(Tok.O("(")).Concat(Call("MICROSECOND", DateArg(A(1)))).Concat(Raw("DIV 1000)")).ToList(),
                                _ => Call(u, DateArg(A(1)))
                            };
                        }
                        break;
                }
                if (rep == null)
                {
                    r.Add(k); r.Add(t[i + 1]);
                    for (int a = 0; a < args.Count; a++) { if (a > 0) r.Add(Tok.O(",")); r.AddRange(Functions(args[a], ctx)); }
                    r.Add(t[close]);
                }
                else r.AddRange(rep);
                i = close;
            }
            return r;
        }

        // ---------------------------------------------------------------- DDL

        /// <summary>CREATE TABLE: T-SQL column types, IDENTITY, inline defaults, CLUSTERED, ON [PRIMARY]; very wide tables keep
        /// their longest text columns out of the row (MariaDB's 65535-byte row limit).</summary>
        public static List<Tok> CreateTable(List<Tok> t, ITranslateContext ctx)
        {
            int open = -1;
            for (int i = 0; i < t.Count; i++) if (t[i].IsOp("(")) { open = i; break; }
            if (open < 0) return Translate(t, ctx);
            var head = t.GetRange(0, open);
            // A ## global temporary table also becomes a session TEMPORARY table, visible only to
            // its own connection, unlike SQL Server, where every session sees it.
            if (head.Count >= 3 && head[2].T == TT.QIdent && head[2].S.StartsWith("#")) head.Insert(1, Tok.W("TEMPORARY"));
            var items = Args(t, open, out int close);
            var outItems = new List<List<Tok>>(); var identity = new List<string>();
            var lens = new List<(int item, int len)>();
            foreach (var it in items)
            {
                if (it.Count == 0) continue;
                var o = ColumnDef(it, ctx, out bool ident, out int vlen);
                if (ident) identity.Add(it[0].S);
                if (vlen > 0) lens.Add((outItems.Count, vlen));
                outItems.Add(o);
            }
            // 4 bytes a character: keep the sum of VARCHAR lengths under the row limit
            long total = lens.Sum(x => (long)x.len * 4 + 2);
            foreach (var (item, len) in lens.OrderByDescending(x => x.len))
            {
                if (total < 60000) break;
                var o = outItems[item];
                int ti = o.FindIndex(x => x.Is("VARCHAR") || x.Is("CHAR"));
                if (ti < 0 || KeyColumns(items).Contains(o[0].S)) continue;
                // Moving a column to TEXT drops its declared length limit, so it accepts longer
                // values than its SQL Server definition allows.
                o.RemoveRange(ti, 4); o.Insert(ti, Tok.W("TEXT"));
                total -= (long)len * 4;
            }
            foreach (var id in identity) outItems.Add(L(Tok.W("KEY"), Tok.O("("), Tok.Q(id), Tok.O(")")));
            var r = Names(head);
            r.Add(Tok.O("("));
            for (int i = 0; i < outItems.Count; i++) { if (i > 0) r.Add(Tok.O(",")); r.AddRange(outItems[i]); }
            r.Add(Tok.O(")"));
            // table options after the column list (ON [PRIMARY], TEXTIMAGE_ON ..., WITH (...)) are dropped
            return r;
        }

        static HashSet<string> KeyColumns(List<List<Tok>> items)
        {
            var r = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            foreach (var it in items)
            {
                int k = it.FindIndex(x => x.Is("KEY") || x.Is("UNIQUE"));
                if (k < 0) continue;
                if (it[0].Is("CONSTRAINT") || it[0].Is("PRIMARY") || it[0].Is("UNIQUE"))
                { foreach (var x in it) if (x.T == TT.QIdent || x.T == TT.Word && !x.Is("ASC") && !x.Is("DESC")) r.Add(x.S); }
                else r.Add(it[0].S);
            }
            return r;
        }

        /// <summary>One column definition, or a table constraint.</summary>
        public static List<Tok> ColumnDef(List<Tok> it, ITranslateContext ctx, out bool identity, out int varcharLen)
        {
            identity = false; varcharLen = 0;
            var f = it[0];
            if (f.Is("CONSTRAINT") || f.Is("PRIMARY") || f.Is("UNIQUE") || f.Is("FOREIGN") || f.Is("CHECK") || f.Is("INDEX"))
            {
                var c = it.Where(x => !x.Is("CLUSTERED") && !x.Is("NONCLUSTERED")).ToList();
                int w = c.FindIndex(x => x.Is("WITH"));
                if (w > 0) c = c.GetRange(0, w);
                int on = c.FindLastIndex(x => x.Is("ON"));
                if (on > 0 && !c.Any(x => x.Is("REFERENCES"))) c = c.GetRange(0, on);
                return Names(c);
            }
            var r = new List<Tok> { f.T == TT.Word ? Tok.Q(f.S) : f };
            int i = 1;
            if (i < it.Count && (it[i].IsOp("=") || it[i].Is("AS")))
            {
                // computed column: name AS expr
                r.AddRange(L(Tok.W("AS"))); r.AddRange(Translate(it.GetRange(i + 1, it.Count - i - 1), ctx)); return r;
            }
            if (i < it.Count && it[i].IsName)
            {
                r.AddRange(ColumnType(it, ref i, out _, out varcharLen));
            }
            for (; i < it.Count; i++)
            {
                var k = it[i];
                if (k.Is("IDENTITY"))
                {
                    identity = true; r.Add(Tok.W("AUTO_INCREMENT"));
                    // IDENTITY's seed and increment are skipped, so numbering follows MariaDB's
                    // own AUTO_INCREMENT settings rather than the declared ones.
                    if (i + 1 < it.Count && it[i + 1].IsOp("(")) i = Close(it, i + 1);
                    continue;
                }
                if (k.Is("CONSTRAINT") && i + 1 < it.Count) { i++; continue; }
                if (k.Is("CLUSTERED") || k.Is("NONCLUSTERED") || k.Is("ROWGUIDCOL") || k.Is("SPARSE")) continue;
                if (k.Is("NOT") && i + 2 < it.Count && it[i + 1].Is("FOR") && it[i + 2].Is("REPLICATION")) { i += 2; continue; }
                if (k.Is("COLLATE")) { i++; continue; }
                if (k.Is("DEFAULT"))
                {
                    int e = i + 1;
                    if (e < it.Count && (it[e].IsOp("-") || it[e].IsOp("+"))) e++;
                    if (e < it.Count && it[e].IsOp("(")) e = Close(it, e) + 1;
                    else { e++; if (e < it.Count && it[e].IsOp("(") && it[e - 1].T == TT.Word) e = Close(it, e) + 1; }
                    r.Add(k);
                    var expr = Translate(it.GetRange(i + 1, e - i - 1), ctx);
                    if (!(expr.Count > 0 && expr[0].IsOp("("))) expr = Paren(expr);
                    r.AddRange(expr);
                    i = e - 1; continue;
                }
                r.AddRange(Names(new List<Tok> { k }));
            }
            return r;
        }

        /// <summary>ALTER TABLE: ADD column list, ALTER COLUMN (MODIFY), the rest as it is.</summary>
        public static List<Tok> AlterTable(List<Tok> t, ITranslateContext ctx)
        {
            if (t.Count < 4) return Translate(t, ctx);
            int at = 3;
            while (at < t.Count && t[at - 1].IsOp(".")) at += 2;
            var r = Names(t.GetRange(0, at));
            var rest = t.GetRange(at, t.Count - at);
            if (rest.Count > 0 && rest[0].Is("ADD") && rest.Count > 1 && !(rest[1].Is("CONSTRAINT") || rest[1].Is("PRIMARY") || rest[1].Is("UNIQUE") || rest[1].Is("FOREIGN") || rest[1].Is("CHECK") || rest[1].Is("INDEX")))
            {
                var list = new List<Tok> { Tok.O("(") }; list.AddRange(rest.GetRange(1, rest.Count - 1)); list.Add(Tok.O(")"));
                var items = Args(list, 0, out _);
                r.Add(Tok.W("ADD")); r.Add(Tok.O("("));
                for (int i = 0; i < items.Count; i++)
                {
                    if (i > 0) r.Add(Tok.O(","));
                    var def = ColumnDef(items[i], ctx, out bool ident, out int vlen);
                    // An added column longer than 255 characters becomes TEXT, losing its declared
                    // length limit.
                    if (vlen > 255)
                    {
                        int ti = def.FindIndex(x => x.Is("VARCHAR") || x.Is("CHAR"));
                        if (ti >= 0) { def.RemoveRange(ti, 4); def.Insert(ti, Tok.W("TEXT")); }
                    }
                    r.AddRange(def);
                    if (ident) r.AddRange(L(Tok.O(","), Tok.W("ADD"), Tok.W("KEY"), Tok.O("("), Tok.Q(items[i][0].S), Tok.O(")")));
                }
                r.Add(Tok.O(")"));
                return r;
            }
            if (rest.Count > 2 && rest[0].Is("ALTER") && rest[1].Is("COLUMN"))
            {
                r.Add(Tok.W("MODIFY")); r.Add(Tok.W("COLUMN"));
                r.AddRange(ColumnDef(rest.GetRange(2, rest.Count - 2), ctx, out _, out _));
                return r;
            }
            r.AddRange(Translate(rest, ctx));
            return r;
        }
    }
}
