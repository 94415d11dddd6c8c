// SQL Server stand-in (not the real server): one client session on MariaDB. A T-SQL batch is split into statements
// and run here: control flow (IF/ELSE, WHILE, BEGIN/END, TRY/CATCH, RETURN), DECLARE/SET of @variables (kept as
// MariaDB user variables of the same name), EXEC of stored procedures, transactions, and every other statement
// translated by TSql and sent to MariaDB, its results going back as TDS result sets.
// Stored procedures: CREATE PROCEDURE keeps the T-SQL text in tsql.routines (per database);
// EXEC and RPC calls bind the parameters as @variables (the caller's variables are saved and restored around the
// call) and run the body here, statement by statement. CREATE FUNCTION (scalar) becomes a MariaDB stored function
// whose body is the translated T-SQL (IF/WHILE/SET/DECLARE/RETURN), parameters again seen as @variables.
// CREATE TRIGGER is recorded; an AFTER/FOR INSERT trigger runs after an INSERT into its table (the rows inserted, by
// the table's identity column, in a temporary table inserted); other triggers never fire. Cursors and table variables
// are refused.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using MySqlConnector;

namespace SqlServerStandIn
{
    /// <summary>An error that ends the statement: reported as an ERROR token unless TRY/CATCH takes it.</summary>
    sealed class TSqlError : Exception
    {
        public int Number; public byte Class;
        public TSqlError(int number, string msg, byte cls = 16) : base(msg) { Number = number; Class = cls; }
    }
    sealed class ReturnSignal : Exception { public int Status; public ReturnSignal(int s) { Status = s; } }
    sealed class LoopSignal : Exception { public bool Break; public LoopSignal(bool b) { Break = b; } }

    sealed class Stmt
    {
        public string Kind;            // SQL BLOCK IF WHILE DECLARE SETVAR SETOPT EXEC RETURN BEGINTRAN COMMIT ROLLBACK TRY THROW BREAK CONTINUE ROUTINE USE NOOP
        public List<Tok> Toks = new List<Tok>();
        public List<Stmt> Body, Catch;
        public Stmt Then, Else;
    }

    /// <summary>Splits T-SQL tokens into statements (T-SQL needs no semicolons between them).</summary>
    sealed class Parser
    {
        readonly List<Tok> t; int p;
        public Parser(List<Tok> toks) { t = toks; }
        bool End => p >= t.Count;
        Tok Peek(int o = 0) => p + o < t.Count ? t[p + o] : null;

        static readonly HashSet<string> Starters = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { "SELECT","INSERT","UPDATE","DELETE","IF","ELSE","WHILE","BEGIN","END","DECLARE","SET","EXEC","EXECUTE","RETURN","CREATE","ALTER",
          "DROP","TRUNCATE","PRINT","RAISERROR","THROW","COMMIT","ROLLBACK","SAVE","BREAK","CONTINUE","USE","MERGE","GRANT","DENY","REVOKE","GOTO","WAITFOR","GO" };

        public static List<Stmt> ParseAll(List<Tok> toks)
        {
            var ps = new Parser(toks); var r = new List<Stmt>();
            while (true) { var s = ps.Statement(); if (s == null) break; r.Add(s); }
            return r;
        }

        void SkipSemis() { while (!End && t[p].T == TT.Semi) p++; }

        /// <summary>Tokens of one plain statement, up to the next statement at its level.</summary>
        List<Tok> Until(bool condition = false)
        {
            var r = new List<Tok>(); int d = 0, cs = 0;
            string first = condition ? "" : (Peek()?.U ?? "");
            bool seenSet = false, seenRows = false;
            while (!End)
            {
                var k = t[p];
                if (d == 0 && k.T == TT.Semi) break;
                if (k.IsOp("(")) d++;
                else if (k.IsOp(")")) { if (d == 0) break; d--; }
                else if (k.Is("CASE")) cs++;
                else if (k.Is("END") && cs > 0) { cs--; r.Add(k); p++; continue; }
                else if (d == 0 && cs == 0 && k.T == TT.Word && Starters.Contains(k.S) && r.Count > 0)
                {
                    var prev = r[r.Count - 1];
                    bool cont = false;
                    string u = k.U;
                    if (u == "SELECT" && (prev.Is("UNION") || prev.Is("ALL") || prev.Is("EXCEPT") || prev.Is("INTERSECT"))) cont = true;
                    else if ((u == "SELECT" || u == "EXEC" || u == "EXECUTE") && first == "INSERT" && !seenRows) { cont = true; seenRows = true; }
                    else if (u == "SELECT" && (first == "CREATE" || first == "ALTER") && prev.Is("AS")) cont = true;
                    else if (u == "SET" && first == "UPDATE" && !seenSet) { cont = true; seenSet = true; }
                    else if ((u == "ALTER" || u == "DROP") && first == "ALTER") cont = true;
                    else if ((u == "DELETE" || u == "UPDATE") && prev.Is("ON")) cont = true;
                    else if (u == "SET" && prev.Is("ON")) cont = true;
                    if (!cont) break;
                }
                if (d == 0 && k.Is("VALUES")) seenRows = true;
                r.Add(k); p++;
            }
            return r;
        }

        Stmt Make(string kind, List<Tok> toks = null) => new Stmt { Kind = kind, Toks = toks ?? new List<Tok>() };

        public Stmt Statement()
        {
            SkipSemis();
            if (End) return null;
            var k = t[p];
            if (k.T == TT.Word)
            {
                switch (k.U)
                {
                    case "GO": p++; return Make("NOOP");
                    case "BEGIN":
                    {
                        var n = Peek(1);
                        if (n != null && (n.Is("TRAN") || n.Is("TRANSACTION") || n.Is("DISTRIBUTED")))
                        {
                            p += 2; if (!End && t[p - 1].Is("DISTRIBUTED")) p++;
                            if (!End && (t[p].T == TT.Var || t[p].T == TT.Word && !Starters.Contains(t[p].S))) p++;
                            return Make("BEGINTRAN");
                        }
                        if (n != null && n.Is("TRY"))
                        {
                            p += 2;
                            var s = Make("TRY"); s.Body = Block("TRY");
                            if (Peek() != null && Peek().Is("BEGIN") && Peek(1) != null && Peek(1).Is("CATCH")) { p += 2; s.Catch = Block("CATCH"); }
                            return s;
                        }
                        p++;
                        var b = Make("BLOCK"); b.Body = Block(null); return b;
                    }
                    case "IF":
                    {
                        p++;
                        var s = Make("IF", Until(true));
                        s.Then = Statement();
                        SkipSemis();
                        if (Peek() != null && Peek().Is("ELSE")) { p++; s.Else = Statement(); }
                        return s;
                    }
                    case "WHILE": { p++; var s = Make("WHILE", Until(true)); s.Then = Statement(); return s; }
                    case "ELSE": p++; return Statement();
                    case "DECLARE": p++; return Make("DECLARE", Until(true));
                    case "SET":
                        p++;
                        return Make(Peek() != null && Peek().T == TT.Var ? "SETVAR" : "SETOPT", Until(true));
                    case "EXEC": case "EXECUTE": p++; return Make("EXEC", Until(true));
                    case "RETURN":
                    {
                        p++;
                        var n = Peek();
                        if (n == null || n.T == TT.Semi || n.T == TT.Word && Starters.Contains(n.S)) return Make("RETURN");
                        return Make("RETURN", Until(true));
                    }
                    case "COMMIT": case "ROLLBACK":
                    {
                        p++;
                        if (!End && (t[p].Is("TRAN") || t[p].Is("TRANSACTION") || t[p].Is("WORK"))) p++;
                        // A transaction or savepoint name after COMMIT or ROLLBACK is skipped. So
                        // ROLLBACK TRANSACTION with a savepoint name ends the whole transaction
                        // here, whereas SQL Server rolls back only to that savepoint and keeps the
                        // transaction open.
                        if (!End && (t[p].T == TT.Var || t[p].T == TT.Word && !Starters.Contains(t[p].S))) p++;
                        return Make(k.U);
                    }
                    // PRINT, SAVE TRANSACTION, GOTO, WAITFOR and GRANT/DENY/REVOKE are read to the
                    // end of the statement and do nothing here. SQL Server would send the PRINT
                    // text as a message, set a savepoint, jump to a label, pause, or change
                    // permissions.
                    case "SAVE": case "PRINT": case "GOTO": case "WAITFOR": case "GRANT": case "DENY": case "REVOKE":
                        p++; Until(true); return Make("NOOP");
                    case "RAISERROR": case "THROW": p++; return Make("THROW", Until(true));
                    case "BREAK": p++; return Make("BREAK");
                    case "CONTINUE": p++; return Make("CONTINUE");
                    case "USE": p++; return Make("USE", Until(true));
                    case "CREATE": case "ALTER":
                    {
                        int q = p + 1;
                        if (q + 1 < t.Count && t[q].Is("OR") && t[q + 1].Is("ALTER")) q += 2;
                        if (q < t.Count && (t[q].Is("PROC") || t[q].Is("PROCEDURE") || t[q].Is("FUNCTION") || t[q].Is("TRIGGER")))
                        {
                            var s = Make("ROUTINE", t.GetRange(p, t.Count - p)); p = t.Count; return s;
                        }
                        break;
                    }
                }
            }
            return Make("SQL", Until());
        }

        List<Stmt> Block(string tag)
        {
            var r = new List<Stmt>();
            while (true)
            {
                SkipSemis();
                if (End) break;
                if (t[p].Is("END")) { p++; if (tag != null && !End && t[p].Is(tag)) p++; break; }
                var s = Statement(); if (s == null) break; r.Add(s);
            }
            return r;
        }
    }

    /// <summary>A stored procedure as registered: parameters and body.</summary>
    sealed class Proc
    {
        public string Name;
        public List<(string name, string type, bool isString, List<Tok> deflt, bool output)> Params = new List<(string, string, bool, List<Tok>, bool)>();
        public List<Stmt> Body;
        public HashSet<string> Vars = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
    }

    sealed class Session : ITranslateContext, IDisposable
    {
        public static string MySqlBase;
        static int ddlVersion;
        static readonly Dictionary<string, (int ver, Dictionary<string, bool> cols)> colCache = new Dictionary<string, (int, Dictionary<string, bool>)>();
        static readonly Dictionary<string, Proc> procCache = new Dictionary<string, Proc>();
        static long tranSeq;

        readonly MySqlConnection conn;
        public string Database; readonly string loginDb;
        public Response Out;
        long rowCount; object lastIdentity; int tranCount; string lastError = ""; int lastErrorNumber;
        bool noCount, fmtOnly, browse;
        byte[] tranId = new byte[8];
        readonly Dictionary<string, bool> varString = new Dictionary<string, bool>(StringComparer.OrdinalIgnoreCase);
        readonly Dictionary<string, string> varType = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        public Session(string database)
        {
            conn = new MySqlConnection(MySqlBase + ";Database=" + database);
            conn.Open();
            Database = loginDb = database;
        }

        public void Dispose() { try { conn.Dispose(); } catch { } }

        // ------------------------------------------------------------ ITranslateContext
        public long RowCount => rowCount;
        public object LastIdentity => lastIdentity;
        public int TranCount => tranCount;
        public string LastError => lastError;
        public int LastErrorNumber => lastErrorNumber;
        public bool IsStringVariable(string name) => varString.TryGetValue(name, out bool s) && s;
        public string VariableType(string name) => varType.TryGetValue(name, out string t) ? t : null;
        void Declared(string name, string type, bool isString) { varString[name] = isString; varType[name] = type?.ToLowerInvariant(); }
        static string RpcType(ColType c) => c.Kind switch { Kind.Int or Kind.SmallInt or Kind.TinyInt => "int", Kind.Bit => "bit", _ => null };
        public bool IsStringColumn(string name)
        {
            string db = conn.Database.ToLowerInvariant();
            Dictionary<string, bool> cols;
            lock (colCache)
            {
                if (!colCache.TryGetValue(db, out var e) || e.ver != ddlVersion)
                {
                    cols = new Dictionary<string, bool>(StringComparer.OrdinalIgnoreCase);
                    using (var cmd = new MySqlCommand("SELECT COLUMN_NAME, DATA_TYPE FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE()", conn))
                    using (var rd = cmd.ExecuteReader())
                        while (rd.Read())
                        {
                            bool s = rd.GetString(1).Contains("char") || rd.GetString(1).Contains("text") || rd.GetString(1) == "enum";
                            string n = rd.GetString(0);
                            cols[n] = cols.TryGetValue(n, out bool o) ? o || s : s;
                        }
                    colCache[db] = (ddlVersion, cols);
                }
                else cols = e.cols;
            }
            return cols.TryGetValue(name, out bool r) && r;
        }

        // ------------------------------------------------------------ entry points

        /// <summary>The connection was taken again from the client's pool: end what the last user left open.</summary>
        public void Reset()
        {
            // SQL Server's connection reset also drops the session's temporary tables and restores
            // every SET option. Here only an open transaction, the three tracked options and the
            // current database are reset, so #tables and @variables left by the previous user
            // remain on the MariaDB connection.
            if (tranCount > 0) { try { Run("ROLLBACK"); } catch { } tranCount = 0; }
            noCount = fmtOnly = browse = false;
            if (!string.Equals(conn.Database, loginDb, StringComparison.OrdinalIgnoreCase)) { conn.ChangeDatabase(loginDb); Database = loginDb; }
        }

        public byte[] Batch(string sql)
        {
            Out = new Response();
            RunBatch(sql, Response.TokDone);
            var r = Out.Finish(Response.TokDone);
            Out = null;
            return r;
        }

        /// <summary>Runs a batch into Out; errors become ERROR tokens. Returns false on error.</summary>
        public bool RunBatch(string sql, byte doneTok)
        {
            try
            {
                var stmts = Parser.ParseAll(TSql.Lex(sql));
                if (stmts.Count > 0 && stmts[0].Kind == "ROUTINE") { CreateRoutine(stmts[0].Toks, sql); Out.Done(0, 0, 0); return true; }
                varString.Clear(); varType.Clear();
                // SqlClient sends SET FMTONLY/NO_BROWSETABLE ON in a batch of its own before a schema-only RPC and no
                // reset after it: those options last until the end of the next request
                bool optionsOnly = stmts.All(x => x.Kind == "SETOPT");
                try { foreach (var s in stmts) Exec(s); }
                finally { if (!optionsOnly) fmtOnly = browse = false; }
                return true;
            }
            catch (ReturnSignal) { return true; }
            catch (TSqlError e) { Report(e); return false; }
            catch (MySqlException e) { Report(Map(e)); return false; }
            catch (LoopSignal) { return true; }
            catch (Exception e) { Report(new TSqlError(50000, e.Message)); Program.Log(e.ToString()); return false; }
        }

        void Report(TSqlError e)
        {
            Out.Message(e.Number, e.Class, e.Message);
            Out.Done(Response.DoneError, 0, 0);
        }

        static TSqlError Map(MySqlException e)
        {
            // MariaDB error numbers are mapped to SQL Server's number for the same failure. For
            // example, duplicate key 1062 becomes 2627 and unknown table 1146 becomes 208. Any
            // MariaDB error not listed is reported as 50000, and the message text stays MariaDB's
            // rather than SQL Server's wording.
            int n = e.Number switch { 1062 => 2627, 1146 => 208, 1054 => 207, 1064 => 102, 1049 => 911, 1050 => 2714, 1305 => 2812, 1451 => 547, 1452 => 547, 1048 => 515, 1406 => 8152, 1366 => 245, 1292 => 241, _ => 50000 };
            return new TSqlError(n, e.Message);
        }

        /// <summary>An RPC: sp_executesql or a stored procedure, with typed parameters.</summary>
        public void Rpc(string proc, List<RpcParam> pars, Response resp)
        {
            Out = resp;
            Out.ProcDepth++;
            int status = 0;
            var outputs = new List<(int ord, RpcParam p, object v)>();
            try
            {
                varString.Clear(); varType.Clear();
                if (proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
                {
                    string stmt = Convert.ToString(pars.Count > 0 ? pars[0].Value : "");
                    // The second sp_executesql argument, the parameter declaration text, is
                    // skipped. Each bound parameter takes its type from its RPC type alone,
                    // whereas SQL Server declares the parameters from that text.
                    var binds = pars.Skip(2).ToList();
                    foreach (var b in binds) Declared(b.Name, RpcType(b.Type), b.Type.IsString);
                    SetVars(binds.Select(b => (b.Name, b.Value)).ToList());
                    var stmts = Parser.ParseAll(TSql.Lex(stmt));
                    try { foreach (var s in stmts) Exec(s); } catch (ReturnSignal) { }
                    var outs = binds.Where(b => b.Output).ToList();
                    if (outs.Count > 0)
                    {
                        var vals = Eval(outs.Select(o => new List<Tok> { new Tok(TT.Var, o.Name) }).ToList());
                        for (int i = 0; i < outs.Count; i++) outputs.Add((pars.IndexOf(outs[i]), outs[i], vals[i]));
                    }
                }
                else
                {
                    var args = pars.Select(p => new Arg { Name = string.IsNullOrEmpty(p.Name) ? null : p.Name, Value = p.Value, HasValue = true, Output = p.Output, IsString = p.Type.IsString }).ToList();
                    var res = CallProc(TSql.ObjectName(proc), args);
                    status = res.status;
                    foreach (var p in pars) if (p.Output && res.outs.TryGetValue(p.Name, out object v)) outputs.Add((pars.IndexOf(p), p, v));
                }
            }
            catch (TSqlError e) { Report(e); }
            catch (MySqlException e) { Report(Map(e)); }
            catch (Exception e) { Report(new TSqlError(50000, e.Message)); Program.Log(e.ToString()); }
            fmtOnly = browse = false;
            Out.ProcDepth--;
            Out.ReturnStatus(status);
            foreach (var o in outputs) Out.ReturnValue(o.ord, o.p.Name, o.p.Type, o.v);
            Out = null;
        }

        // ------------------------------------------------------------ transactions (TM requests and T-SQL)

        public void BeginTran()
        {
            if (tranCount == 0)
            {
                Run("START TRANSACTION");
                tranId = BitConverter.GetBytes(System.Threading.Interlocked.Increment(ref tranSeq));
                Out?.EnvChangeBytes(8, tranId, new byte[0]);
            }
            tranCount++;
        }

        public void CommitTran(bool all)
        {
            if (tranCount == 0) throw new TSqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.");
            tranCount = all ? 0 : tranCount - 1;
            if (tranCount == 0) { Run("COMMIT"); Out?.EnvChangeBytes(9, new byte[0], tranId); }
        }

        public void RollbackTran()
        {
            if (tranCount == 0) throw new TSqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.");
            tranCount = 0; Run("ROLLBACK"); Out?.EnvChangeBytes(10, new byte[0], tranId);
        }

        // ------------------------------------------------------------ statements

        void Exec(Stmt s)
        {
            switch (s.Kind)
            {
                case "NOOP": return;
                case "BLOCK": foreach (var x in s.Body) Exec(x); return;
                case "IF":
                    if (Cond(s.Toks)) { if (s.Then != null) Exec(s.Then); }
                    else if (s.Else != null) Exec(s.Else);
                    return;
                case "WHILE":
                    for (int guard = 0; Cond(s.Toks); guard++)
                    {
                        // SQL Server sets no limit on loop passes. Here a loop whose condition is
                        // still true after about a million passes ends with error 50000.
                        if (guard > 1000000) throw new TSqlError(50000, "WHILE loop did not end");
                        try { Exec(s.Then); }
                        catch (LoopSignal l) { if (l.Break) break; }
                    }
                    return;
                case "BREAK": throw new LoopSignal(true);
                case "CONTINUE": throw new LoopSignal(false);
                case "TRY":
                    try { foreach (var x in s.Body) Exec(x); }
                    catch (Exception e) when (e is TSqlError || e is MySqlException)
                    {
                        var te = e as TSqlError ?? Map((MySqlException)e);
                        lastError = te.Message; lastErrorNumber = te.Number;
                        if (s.Catch != null) foreach (var x in s.Catch) Exec(x);
                    }
                    return;
                case "DECLARE": Declare(s.Toks); return;
                case "SETVAR": SetVar(s.Toks); return;
                case "SETOPT": SetOption(s.Toks); return;
                case "EXEC": ExecStmt(s.Toks); return;
                case "RETURN":
                {
                    int st = 0;
                    if (s.Toks.Count > 0) { var v = Eval(new List<List<Tok>> { s.Toks })[0]; st = v == null || v is DBNull ? 0 : Convert.ToInt32(v); }
                    throw new ReturnSignal(st);
                }
                case "BEGINTRAN": BeginTran(); return;
                case "COMMIT": CommitTran(false); return;
                case "ROLLBACK": RollbackTran(); return;
                case "THROW":
                {
                    var args = s.Toks.Count > 0 && s.Toks[0].IsOp("(") ? TSql.Args(s.Toks, 0, out _) : SplitTop(s.Toks);
                    bool raise = s.Toks.Count > 0 && s.Toks[0].IsOp("(");
                    // THROW with no arguments re-raises the error last caught by a CATCH block.
                    // SQL Server allows this form only inside CATCH, but here it also runs outside
                    // one, re-raising whatever lastError and lastErrorNumber last held.
                    if (args.Count == 0) throw new TSqlError(lastErrorNumber, lastError);
                    // RAISERROR reads only its message and severity. The state and any
                    // substitution arguments are dropped, so %s or %d markers stay in the text,
                    // and a numeric message id is reported as that number's text. SQL Server fills
                    // the markers from the arguments and looks the id up in sys.messages.
                    var vals = Eval(args.Take(raise ? 2 : 3).ToList());
                    string msg = Convert.ToString(raise ? vals[0] : vals[1]);
                    int sev = raise && vals.Length > 1 ? Convert.ToInt32(vals[1]) : 16;
                    // A severity of 10 or less is sent as an informational message with number
                    // 50000 and class 0, not the given severity. Higher severities are capped at
                    // 16 here, whereas SQL Server keeps severities 17 to 25.
                    if (sev <= 10) { Out.Message(50000, 0, msg); return; }
                    throw new TSqlError(raise ? 50000 : Convert.ToInt32(vals[0]), msg, (byte)Math.Min(sev, 16));
                }
                case "USE":
                {
                    string db = TSql.ObjectName(s.Toks[0].S);
                    conn.ChangeDatabase(db);
                    Out.EnvChange(1, db, Database); Database = db;
                    Out.Done(0, 0, 0);
                    return;
                }
                // This case is reached when CREATE PROCEDURE, FUNCTION or TRIGGER is not the first
                // statement of its batch, which SQL Server rejects. Here the routine is still
                // created, and its stored text is rebuilt from the tokens instead of taken from
                // the batch text.
                case "ROUTINE": CreateRoutine(s.Toks, null); return;
                case "SQL": Sql(s.Toks); return;
            }
        }

        static List<List<Tok>> SplitTop(List<Tok> t)
        {
            var wrapped = new List<Tok> { Tok.O("(") }; wrapped.AddRange(t); wrapped.Add(Tok.O(")"));
            return TSql.Args(wrapped, 0, out _);
        }

        bool Cond(List<Tok> cond)
        {
            var sql = "SELECT CASE WHEN " + TSql.Emit(TSql.Translate(cond, this)) + " THEN 1 ELSE 0 END";
            using var cmd = new MySqlCommand(sql, conn);
            return Convert.ToInt32(cmd.ExecuteScalar()) == 1;
        }

        /// <summary>Values of expressions, in one SELECT.</summary>
        object[] Eval(List<List<Tok>> exprs)
        {
            if (exprs.Count == 0) return new object[0];
            var sb = new StringBuilder("SELECT ");
            for (int i = 0; i < exprs.Count; i++) { if (i > 0) sb.Append(", "); sb.Append(TSql.Emit(TSql.Translate(exprs[i], this))); }
            using var cmd = new MySqlCommand(sb.ToString(), conn);
            using var rd = cmd.ExecuteReader();
            var r = new object[exprs.Count];
            if (rd.Read()) for (int i = 0; i < r.Length; i++) r[i] = rd.IsDBNull(i) ? null : rd.GetValue(i);
            return r;
        }

        /// <summary>Sets @variables to values (through parameters, so any type goes).</summary>
        void SetVars(List<(string name, object value)> vars)
        {
            if (vars.Count == 0) return;
            using var cmd = new MySqlCommand { Connection = conn };
            var sb = new StringBuilder("SET ");
            for (int i = 0; i < vars.Count; i++)
            {
                if (i > 0) sb.Append(", ");
                var v = vars[i].value;
                string p = "@__v" + i;
                sb.Append(vars[i].name).Append(" = ").Append(v is DateTime ? "CAST(" + p + " AS DATETIME(3))" : p);
                cmd.Parameters.AddWithValue(p, v is Guid g ? g.ToString() : v ?? DBNull.Value);
            }
            cmd.CommandText = sb.ToString();
            cmd.ExecuteNonQuery();
        }

        void Declare(List<Tok> t)
        {
            foreach (var item in SplitTop(t))
            {
                if (item.Count < 2 || item[0].T != TT.Var) throw new TSqlError(50000, "DECLARE form not supported by the stand-in: " + TSql.Emit(item));
                int i = 1; if (item[i].Is("AS")) i++;
                if (item[i].Is("TABLE") || item[i].Is("CURSOR")) throw new TSqlError(50000, "table variables and cursors are not supported by the stand-in");
                string tn = item[i].S;
                TSql.ColumnType(item, ref i, out bool isString, out _);
                Declared(item[0].S, tn, isString);
                var init = i < item.Count && item[i].IsOp("=") ? item.GetRange(i + 1, item.Count - i - 1) : new List<Tok> { Tok.W("NULL") };
                // Each variable is a MariaDB user variable on the connection, so it outlives the
                // batch, and an undeclared @name reads as NULL. SQL Server drops variables at the
                // end of the batch and rejects an undeclared one with error 137.
                Run("SET " + item[0].S + " = " + TSql.Emit(TSql.Translate(init, this)));
            }
        }

        void SetVar(List<Tok> t)
        {
            // SET @x = expr | SET @x += expr
            var v = t[0].S;
            var op = t[1].S;
            var expr = t.GetRange(2, t.Count - 2);
            if (op != "=")
            {
                var e = new List<Tok> { new Tok(TT.Var, v), Tok.O(op.Substring(0, 1)), Tok.O("(") }; e.AddRange(expr); e.Add(Tok.O(")"));
                expr = e;
            }
            Run("SET " + v + " = " + TSql.Emit(TSql.Translate(expr, this)));
        }

        void SetOption(List<Tok> t)
        {
            if (t.Count == 0) return;
            string opt = t[0].U; bool on = t.Count > 1 && t[t.Count - 1].Is("ON");
            Program.Trace("SET " + TSql.Emit(t));
            switch (opt)
            {
                case "NOCOUNT": noCount = on; break;
                case "FMTONLY": fmtOnly = on; break;
                // Only NOCOUNT, FMTONLY and NO_BROWSETABLE have any effect. Every other SET
                // option, such as XACT_ABORT, ANSI_NULLS or TRANSACTION ISOLATION LEVEL, is
                // accepted and ignored, whereas SQL Server applies it to the session.
                case "NO_BROWSETABLE": browse = on; break;
            }
        }

        sealed class Arg { public string Name; public List<Tok> Expr; public object Value; public bool HasValue, Output, IsString; public string OutVar; }

        void ExecStmt(List<Tok> t)
        {
            if (t.Count == 0) return;
            if (t[0].IsOp("("))
            {
                // EXEC ('dynamic sql')
                var v = Eval(new List<List<Tok>> { t.GetRange(1, TSql.Close(t, 0) - 1) })[0];
                var inner = Parser.ParseAll(TSql.Lex(Convert.ToString(v)));
                foreach (var s in inner) Exec(s);
                return;
            }
            string retVar = null; int i = 0;
            if (t[0].T == TT.Var && t.Count > 2 && t[1].IsOp("=")) { retVar = t[0].S; i = 2; }
            int nameAt = i; i = NameEnd(t, i);
            string name = string.Concat(t.GetRange(nameAt, i - nameAt).Select(x => x.S));
            var args = new List<Arg>();
            foreach (var a in SplitTop(t.GetRange(i, t.Count - i)))
            {
                if (a.Count == 0) continue;
                var arg = new Arg();
                int s = 0;
                if (a.Count > 2 && a[0].T == TT.Var && a[1].IsOp("=")) { arg.Name = a[0].S; s = 2; }
                int e = a.Count;
                if (e > s && (a[e - 1].Is("OUTPUT") || a[e - 1].Is("OUT"))) { arg.Output = true; e--; }
                arg.Expr = a.GetRange(s, e - s);
                if (arg.Output && arg.Expr.Count == 1 && arg.Expr[0].T == TT.Var) arg.OutVar = arg.Expr[0].S;
                if (arg.Expr.Count == 1 && arg.Expr[0].Is("DEFAULT")) continue;
                args.Add(arg);
            }
            string pname = TSql.ObjectName(name);
            // values in the caller's scope
            var vals = Eval(args.Select(a => a.Expr).ToList());
            for (int k = 0; k < args.Count; k++) { args[k].Value = vals[k]; args[k].HasValue = true; args[k].IsString = vals[k] is string; }
            var res = CallProc(pname, args);
            var back = new List<(string, object)>();
            foreach (var a in args)
                if (a.OutVar != null)
                {
                    var key = a.Name ?? res.positional.ElementAtOrDefault(args.IndexOf(a));
                    if (key != null && res.outs.TryGetValue(key, out object v)) back.Add((a.OutVar, v));
                }
            if (retVar != null) back.Add((retVar, res.status));
            SetVars(back);
        }

        /// <summary>Runs a stored procedure of this database.</summary>
        (int status, Dictionary<string, object> outs, List<string> positional) CallProc(string name, List<Arg> args)
        {
            var proc = LoadProc(name);
            if (proc == null) throw new TSqlError(2812, $"Could not find stored procedure '{name}'.");
            // save the caller's variables the procedure will use
            var saveNames = proc.Vars.ToList();
            var saved = saveNames.Count > 0 ? Eval(saveNames.Select(n => new List<Tok> { new Tok(TT.Var, n) }).ToList()) : new object[0];
            var savedTypes = new Dictionary<string, bool>(varString, StringComparer.OrdinalIgnoreCase);
            var savedKinds = new Dictionary<string, string>(varType, StringComparer.OrdinalIgnoreCase);
            var binds = new List<(string, object)>();
            var setExprs = new List<(string, List<Tok>)>();
            varString.Clear(); varType.Clear();
            int pos = 0;
            foreach (var pr in proc.Params)
            {
                Declared(pr.name, pr.type, pr.isString);
                var a = args.FirstOrDefault(x => x.Name != null && x.Name.Equals(pr.name, StringComparison.OrdinalIgnoreCase));
                if (a == null && pos < args.Count && args[pos].Name == null) a = args[pos];
                pos++;
                if (a != null) binds.Add((pr.name, a.Value));
                else if (pr.deflt != null) setExprs.Add((pr.name, pr.deflt));
                else if (!pr.output) throw new TSqlError(201, $"Procedure or function '{name}' expects parameter '{pr.name}', which was not supplied.");
                else binds.Add((pr.name, null));
            }
            SetVars(binds);
            foreach (var (n, e) in setExprs) Run("SET " + n + " = " + TSql.Emit(TSql.Translate(e, this)));
            int status = 0;
            Out.ProcDepth++;
            try { foreach (var s in proc.Body) Exec(s); }
            catch (ReturnSignal r) { status = r.Status; }
            finally { Out.ProcDepth--; }
            var outs = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            var outParams = proc.Params.Where(p => p.output).ToList();
            if (outParams.Count > 0)
            {
                var v = Eval(outParams.Select(p => new List<Tok> { new Tok(TT.Var, p.name) }).ToList());
                for (int k = 0; k < v.Length; k++) outs[outParams[k].name] = v[k];
            }
            SetVars(saveNames.Select((n, k) => (n, saved[k])).ToList());
            varString.Clear(); foreach (var kv in savedTypes) varString[kv.Key] = kv.Value;
            varType.Clear(); foreach (var kv in savedKinds) varType[kv.Key] = kv.Value;
            return (status, outs, proc.Params.Select(p => p.name).ToList());
        }

        Proc LoadProc(string name)
        {
            string def;
            using (var cmd = new MySqlCommand("SELECT definition FROM tsql.routines WHERE db = DATABASE() AND name = @n AND type = 'P'", conn))
            {
                cmd.Parameters.AddWithValue("@n", name);
                def = cmd.ExecuteScalar() as string;
            }
            if (def == null) return null;
            lock (procCache) if (procCache.TryGetValue(def, out var cached)) return cached;
            var t = TSql.Lex(def);
            var proc = new Proc { Name = name };
            int i = 0;
            while (i < t.Count && !(t[i].Is("PROC") || t[i].Is("PROCEDURE"))) i++;
            i = NameEnd(t, i + 1);
            if (i < t.Count && t[i].T == TT.Semi) i += 2;
            int asAt = i, d = 0;
            for (; asAt < t.Count; asAt++)
            {
                if (t[asAt].IsOp("(")) d++; else if (t[asAt].IsOp(")")) d--;
                else if (d == 0 && t[asAt].Is("AS")) break;
            }
            var head = t.GetRange(i, asAt - i);
            if (head.Count > 0 && head[0].IsOp("(") && TSql.Close(head, 0) == head.Count - 1) head = head.GetRange(1, head.Count - 2);
            int w = head.FindIndex(x => x.Is("WITH")); if (w >= 0) head = head.GetRange(0, w);
            foreach (var item in SplitTop(head))
            {
                if (item.Count == 0) continue;
                int k = 1; if (item[k].Is("AS")) k++;
                string tn = item[k].S;
                TSql.ColumnType(item, ref k, out bool isString, out _);
                List<Tok> deflt = null; bool output = false;
                if (k < item.Count && item[k].IsOp("=")) { k++; int st = k; while (k < item.Count && !item[k].Is("OUTPUT") && !item[k].Is("OUT") && !item[k].Is("READONLY")) k++; deflt = item.GetRange(st, k - st); }
                if (k < item.Count && (item[k].Is("OUTPUT") || item[k].Is("OUT"))) output = true;
                proc.Params.Add((item[0].S, tn.ToLowerInvariant(), isString, deflt, output));
            }
            proc.Body = Parser.ParseAll(t.GetRange(asAt + 1, t.Count - asAt - 1));
            foreach (var x in t) if (x.T == TT.Var) proc.Vars.Add(x.S);
            lock (procCache) procCache[def] = proc;
            return proc;
        }

        /// <summary>CREATE/ALTER PROCEDURE, FUNCTION or TRIGGER.</summary>
        void CreateRoutine(List<Tok> t, string text)
        {
            int i = 1; bool alter = t[0].Is("ALTER");
            if (t[i].Is("OR")) { alter = true; i += 2; }
            string kind = t[i].U; i++;
            i = NameEnd(t, i);
            string n = LastName(t, i);
            string type = kind.StartsWith("PROC") ? "P" : kind == "FUNCTION" ? "FN" : "TR";
            using (var chk = new MySqlCommand("SELECT COUNT(*) FROM tsql.routines WHERE db = DATABASE() AND name = @n", conn))
            {
                chk.Parameters.AddWithValue("@n", n);
                // ALTER of a routine that does not exist simply creates it here, whereas SQL
                // Server fails with error 208. CREATE of an existing name gives 2714, as on SQL
                // Server.
                if (!alter && Convert.ToInt32(chk.ExecuteScalar()) > 0) throw new TSqlError(2714, $"There is already an object named '{n}' in the database.");
            }
            if (type == "FN") Run(FunctionToMaria(t, i, n));
            using (var cmd = new MySqlCommand("REPLACE INTO tsql.routines (db, name, type, definition) VALUES (DATABASE(), @n, @t, @d)", conn))
            {
                cmd.Parameters.AddWithValue("@n", n); cmd.Parameters.AddWithValue("@t", type);
                cmd.Parameters.AddWithValue("@d", text ?? TSql.Emit(t));
                cmd.ExecuteNonQuery();
            }
            System.Threading.Interlocked.Increment(ref ddlVersion);
        }

        /// <summary>Where the (dotted) object name that starts at start ends: the index after its last token.</summary>
        static int NameEnd(List<Tok> t, int start)
        {
            int i = start;
            while (i < t.Count && (t[i].IsName || t[i].IsOp(".")) && !(i > start && t[i].IsName && !t[i - 1].IsOp("."))) i++;
            return i;
        }

        static string LastName(List<Tok> t, int end)
        {
            // the routine name is the last name token before end
            for (int k = end - 1; k >= 0; k--) if (t[k].IsName) return t[k].S;
            return "";
        }

        /// <summary>A scalar T-SQL function as a MariaDB stored function.</summary>
        string FunctionToMaria(List<Tok> t, int i, string name)
        {
            int open = i; if (!t[open].IsOp("(")) throw new TSqlError(50000, "function parameters expected");
            var pars = TSql.Args(t, open, out int close);
            var sb = new StringBuilder();
            var prologue = new StringBuilder();
            var psig = new List<string>();
            foreach (var p in pars)
            {
                if (p.Count == 0) continue;
                int k = 1; if (p[k].Is("AS")) k++;
                string tn = p[k].S;
                var mt = TSql.ColumnType(p, ref k, out bool isStr, out _);
                Declared(p[0].S, tn, isStr);
                string pn = "p_" + p[0].S.TrimStart('@');
                psig.Add("`" + pn + "` " + TSql.Emit(mt));
                prologue.Append("SET " + p[0].S + " = `" + pn + "`; ");
            }
            int at = close + 1;
            if (!t[at].Is("RETURNS")) throw new TSqlError(50000, "only scalar functions are supported by the stand-in");
            at++;
            var rt = TSql.ColumnType(t, ref at, out _, out _);
            while (at < t.Count && !t[at].Is("AS")) at++;
            var body = Parser.ParseAll(t.GetRange(at + 1, t.Count - at - 1));
            sb.Append("CREATE OR REPLACE FUNCTION `").Append(name).Append("`(").Append(string.Join(", ", psig)).Append(") RETURNS ").Append(TSql.Emit(rt))
              .Append(" NOT DETERMINISTIC READS SQL DATA BEGIN ").Append(prologue);
            foreach (var s in body) Psm(s, sb);
            sb.Append(" END");
            return sb.ToString();
        }

        void Psm(Stmt s, StringBuilder sb)
        {
            string X(List<Tok> e) => TSql.Emit(TSql.Translate(e, this));
            switch (s.Kind)
            {
                case "BLOCK": sb.Append("BEGIN "); foreach (var x in s.Body) Psm(x, sb); sb.Append("END; "); break;
                case "IF":
                    sb.Append("IF ").Append(X(s.Toks)).Append(" THEN "); Psm(s.Then, sb);
                    if (s.Else != null) { sb.Append("ELSE "); Psm(s.Else, sb); }
                    sb.Append("END IF; "); break;
                case "WHILE": sb.Append("WHILE ").Append(X(s.Toks)).Append(" DO "); Psm(s.Then, sb); sb.Append("END WHILE; "); break;
                case "RETURN": sb.Append("RETURN ").Append(X(s.Toks)).Append("; "); break;
                case "DECLARE":
                    foreach (var item in SplitTop(s.Toks))
                    {
                        int i = 1; if (item[i].Is("AS")) i++;
                        string tn = item[i].S;
                        TSql.ColumnType(item, ref i, out bool isString, out _);
                        Declared(item[0].S, tn, isString);
                        var init = i < item.Count && item[i].IsOp("=") ? item.GetRange(i + 1, item.Count - i - 1) : new List<Tok> { Tok.W("NULL") };
                        sb.Append("SET ").Append(item[0].S).Append(" = ").Append(X(init)).Append("; ");
                    }
                    break;
                case "SETVAR":
                {
                    var expr = s.Toks.GetRange(2, s.Toks.Count - 2);
                    if (s.Toks[1].S != "=") { var e = new List<Tok> { s.Toks[0], Tok.O(s.Toks[1].S.Substring(0, 1)), Tok.O("(") }; e.AddRange(expr); e.Add(Tok.O(")")); expr = e; }
                    sb.Append("SET ").Append(s.Toks[0].S).Append(" = ").Append(X(expr)).Append("; ");
                    break;
                }
                case "SQL":
                {
                    var a = AssignSelect(s.Toks);
                    sb.Append(a != null ? "SELECT " + string.Join(", ", a.Value.exprs) + " INTO " + string.Join(", ", a.Value.vars) + " " + a.Value.rest : X(s.Toks)).Append("; ");
                    break;
                }
                case "NOOP": case "SETOPT": break;
                default: throw new TSqlError(50000, s.Kind + " is not supported in a function by the stand-in");
            }
        }

        /// <summary>SELECT @a = expr, @b = expr [FROM ...]: the variables, the translated expressions and the rest.</summary>
        (List<string> vars, List<string> exprs, string rest)? AssignSelect(List<Tok> t)
        {
            if (t.Count < 4 || !t[0].Is("SELECT") || t[1].T != TT.Var || !t[2].IsOp("=")) return null;
            int d = 0, end = t.Count;
            for (int i = 1; i < t.Count; i++)
            {
                if (t[i].IsOp("(")) d++; else if (t[i].IsOp(")")) d--;
                else if (d == 0 && (t[i].Is("FROM") || t[i].Is("WHERE") || t[i].Is("ORDER") || t[i].Is("GROUP"))) { end = i; break; }
            }
            var vars = new List<string>(); var exprs = new List<string>();
            foreach (var item in SplitTop(t.GetRange(1, end - 1)))
            {
                vars.Add(item[0].S);
                exprs.Add(TSql.Emit(TSql.Translate(item.GetRange(2, item.Count - 2), this)));
            }
            var rest = TSql.Emit(TSql.Translate(t.GetRange(end, t.Count - end), this));
            return (vars, exprs, rest);
        }

        // ------------------------------------------------------------ plain statements

        void Run(string sql)
        {
            using var cmd = new MySqlCommand(sql, conn);
            cmd.ExecuteNonQuery();
        }

        void Sql(List<Tok> t)
        {
            if (t.Count == 0) return;
            string first = t[0].U;
            string sql;
            var assign = first == "SELECT" ? AssignSelect(t) : null;
            if (assign != null)
            {
                // SELECT @x = ... keeps the last row's values, as T-SQL does, and returns no rows
                var a = assign.Value;
                sql = "SELECT " + string.Join(", ", a.vars.Select((v, i) => v + " := " + a.exprs[i])) + " " + a.rest;
                long n = 0;
                using (var cmd = new MySqlCommand(sql, conn))
                using (var rd = cmd.ExecuteReader()) while (rd.Read()) n++;
                rowCount = n;
                return;
            }
            bool ddl = first == "CREATE" || first == "ALTER" || first == "DROP" || first == "TRUNCATE";
            if (first == "CREATE" && t.Count > 1 && t[1].Is("TABLE")) sql = TSql.Emit(TSql.CreateTable(t, this));
            else if (first == "ALTER" && t.Count > 1 && t[1].Is("TABLE")) sql = TSql.Emit(TSql.AlterTable(t, this));
            else if (first == "DROP" && t.Count > 2 && (t[1].Is("PROCEDURE") || t[1].Is("PROC") || t[1].Is("FUNCTION") || t[1].Is("TRIGGER")))
            {
                DropRoutine(t); return;
            }
            else if (first == "SELECT" && SelectInto(t, out var into)) sql = into;
            else
            {
                var tr = TSql.Translate(t, this);
                if (first == "CREATE" && tr.Count > 2 && tr[1].Is("OR") && tr[2].Is("ALTER")) tr[2] = Tok.W("REPLACE");
                if (first == "DROP" && tr.Count > 2 && tr[1].Is("TABLE") && tr[2].T == TT.QIdent && tr[2].S.StartsWith("#")) tr.Insert(1, Tok.W("TEMPORARY"));
                sql = TSql.Emit(tr);
            }
            if (fmtOnly && first != "SELECT") return;
            Program.Trace(sql);
            using (var cmd = new MySqlCommand(sql, conn))
            {
                cmd.CommandTimeout = 0;
                long affected;
                using (var rd = cmd.ExecuteReader())
                {
                    do
                    {
                        if (rd.FieldCount > 0) rowCount = SendRows(rd);
                    } while (rd.NextResult());
                    affected = rd.RecordsAffected;
                }
                if (first == "SELECT") return;
                if (first == "INSERT" || first == "UPDATE" || first == "DELETE" || first == "MERGE")
                {
                    rowCount = Math.Max(0, affected);
                    // For example, a three-row INSERT whose first new identity is 10 leaves 10 + 3
                    // - 1 = 12 as the last identity, the value SQL Server reports after that
                    // insert. This holds only when the rows get consecutive identity values.
                    if (first == "INSERT" && cmd.LastInsertedId > 0) lastIdentity = cmd.LastInsertedId + Math.Max(0, affected - 1);
                    ushort cur = first == "INSERT" ? (ushort)0xC3 : first == "DELETE" ? (ushort)0xC4 : (ushort)0xC5;
                    Out.Done(noCount ? (ushort)0 : Response.DoneCount, cur, rowCount);
                    if (first == "INSERT" && cmd.LastInsertedId > 0 && affected > 0) FireInsertTriggers(t, cmd.LastInsertedId, affected);
                }
                else
                {
                    rowCount = 0;
                    if (!(first == "SET" || first == "DECLARE")) Out.Done(0, 0, 0);
                }
            }
            if (ddl) System.Threading.Interlocked.Increment(ref ddlVersion);
        }

        /// <summary>The AFTER/FOR INSERT triggers of the table an INSERT wrote into: each body runs once, with the rows of
        /// the table's identity column from first to first + count - 1 in the temporary table inserted.</summary>
        void FireInsertTriggers(List<Tok> t, long first, long count)
        {
            string table = TSql.ObjectName(LastName(t, NameEnd(t, t.Count > 1 && t[1].Is("INTO") ? 2 : 1)));
            var bodies = new List<List<Stmt>>();
            var defs = new List<string>();
            using (var cmd = new MySqlCommand("SELECT definition FROM tsql.routines WHERE db = DATABASE() AND type = 'TR'", conn))
            using (var rd = cmd.ExecuteReader()) while (rd.Read()) defs.Add(rd.GetString(0));
            foreach (var def in defs)
            {
                var d = TSql.Lex(def);
                int on = d.FindIndex(x => x.Is("ON")), k = NameEnd(d, on + 1), asAt = d.FindIndex(x => x.Is("AS"));
                if (on < 0 || asAt < k || !TSql.ObjectName(LastName(d, k)).Equals(table, StringComparison.OrdinalIgnoreCase)) continue;
                if (d[k].Is("INSTEAD") || !d.GetRange(k, asAt - k).Any(x => x.Is("INSERT"))) continue;
                bodies.Add(Parser.ParseAll(d.GetRange(asAt + 1, d.Count - asAt - 1)));
            }
            if (bodies.Count == 0) return;
            string col;
            using (var cmd = new MySqlCommand("SELECT COLUMN_NAME FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE() AND LOWER(TABLE_NAME) = LOWER(@t) AND EXTRA LIKE '%auto_increment%'", conn))
            {
                cmd.Parameters.AddWithValue("@t", table);
                col = cmd.ExecuteScalar() as string;
            }
            // A table with no auto-increment column runs none of its insert triggers here, because
            // the inserted rows are found by identity range. SQL Server fires AFTER INSERT
            // triggers on any table.
            if (col == null) return;
            var (ident, rows, nc) = (lastIdentity, rowCount, noCount);
            Run("DROP TEMPORARY TABLE IF EXISTS `inserted`");
            Run($"CREATE TEMPORARY TABLE `inserted` AS SELECT * FROM `{table}` WHERE `{col}` BETWEEN {first} AND {first + count - 1}");
            noCount = true; Out.ProcDepth++;
            try { foreach (var body in bodies) foreach (var x in body) Exec(x); }
            finally { Out.ProcDepth--; (lastIdentity, rowCount, noCount) = (ident, rows, nc); Run("DROP TEMPORARY TABLE IF EXISTS `inserted`"); }
        }

        /// <summary>SELECT ... INTO #t FROM ...: a temporary (or plain) table made from the query.</summary>
        bool SelectInto(List<Tok> t, out string sql)
        {
            sql = null; int d = 0;
            for (int i = 1; i < t.Count; i++)
            {
                if (t[i].IsOp("(")) d++; else if (t[i].IsOp(")")) d--;
                else if (d == 0 && t[i].Is("FROM")) return false;
                else if (d == 0 && t[i].Is("INTO") && i + 1 < t.Count && t[i + 1].IsName)
                {
                    var sel = new List<Tok>(t.GetRange(0, i)); sel.AddRange(t.GetRange(i + 2, t.Count - i - 2));
                    bool temp = t[i + 1].S.StartsWith("#");
                    sql = "CREATE " + (temp ? "TEMPORARY " : "") + "TABLE " + TSql.Emit(new List<Tok> { Tok.Q(t[i + 1].S) }) + " AS " + TSql.Emit(TSql.Translate(sel, this));
                    return true;
                }
            }
            return false;
        }

        void DropRoutine(List<Tok> t)
        {
            int i = 2; bool ifExists = false;
            if (t[i].Is("IF") && t[i + 1].Is("EXISTS")) { ifExists = true; i += 2; }
            string n = TSql.ObjectName(LastName(t, t.Count));
            using (var cmd = new MySqlCommand("DELETE FROM tsql.routines WHERE db = DATABASE() AND name = @n", conn))
            {
                cmd.Parameters.AddWithValue("@n", n);
                if (cmd.ExecuteNonQuery() == 0 && !ifExists) throw new TSqlError(3701, $"Cannot drop the {t[1].S.ToLowerInvariant()} '{n}', because it does not exist or you do not have permission.");
            }
            if (t[1].Is("FUNCTION")) Run("DROP FUNCTION IF EXISTS `" + n + "`");
            System.Threading.Interlocked.Increment(ref ddlVersion);
        }

        /// <summary>One MariaDB result set as COLMETADATA + ROWs + DONE; returns the row count.</summary>
        long SendRows(MySqlDataReader rd)
        {
            var schema = rd.GetColumnSchema();
            var cols = new List<ColType>();
            for (int i = 0; i < schema.Count; i++) cols.Add(ColumnOf(schema[i], rd, i));
            Out.ColMetadata(cols, browse);
            long n = 0;
            var vals = new object[cols.Count];
            if (!fmtOnly)
                while (rd.Read())
                {
                    for (int i = 0; i < vals.Length; i++)
                    {
                        try { vals[i] = rd.IsDBNull(i) ? null : rd.GetValue(i); }
                        catch (InvalidCastException) { vals[i] = rd.GetString(i); }
                    }
                    Out.Row(cols, vals); n++;
                }
            Out.Done(noCount ? (ushort)0 : Response.DoneCount, 0xC1, n);
            return n;
        }

        static ColType ColumnOf(System.Data.Common.DbColumn c, MySqlDataReader rd, int i)
        {
            // an expression without alias has no name on SQL Server
            string name = c.ColumnName ?? "";
            // SQL Server gives every unaliased expression an empty name. Here a name is blanked
            // only when the column has no base table and the name contains a parenthesis or starts
            // with a digit or minus. So COUNT(*) or 1 lose their name, while an unaliased @x keeps
            // it.
            if (string.IsNullOrEmpty(c.BaseTableName) && (name.Contains('(') || name.Length > 0 && (char.IsDigit(name[0]) || name[0] == '-'))) name = "";
            var ct = new ColType { Name = name, Nullable = c.AllowDBNull != false, Identity = c.IsAutoIncrement == true, Key = c.IsKey == true,
                                   BaseTable = string.IsNullOrEmpty(c.BaseTableName) ? null : c.BaseTableName, BaseColumn = c.BaseColumnName };
            ct.Updatable = ct.BaseTable != null && !ct.Identity;
            var type = c.DataType ?? typeof(string);
            int size = c.ColumnSize ?? -1;
            var provider = (MySqlDbType)(c as MySqlDbColumn)?.ProviderType;
            // T-SQL tinyint is unsigned here, so a signed TINYINT can only come from a bit (TINYINT(1)) expression
            if (type == typeof(bool) || type == typeof(sbyte)) ct.Kind = Kind.Bit;
            else if (type == typeof(byte)) ct.Kind = Kind.TinyInt;
            else if (type == typeof(short)) ct.Kind = Kind.SmallInt;
            else if (type == typeof(int) || type == typeof(ushort)) ct.Kind = Kind.Int;
            else if (type == typeof(long) || type == typeof(uint) || type == typeof(ulong))
                ct.Kind = ct.BaseTable == null && size > 0 && size <= 11 && provider != MySqlDbType.Bit ? Kind.Int : Kind.BigInt;
            else if (type == typeof(decimal))
            {
                ct.Kind = Kind.Decimal;
                int p = c.NumericPrecision ?? 38, s = c.NumericScale ?? 0;
                // MariaDB DECIMAL allows a precision of up to 65, but SQL Server allows only 38.
                // For example, a DECIMAL(65,30) value is reported as DECIMAL(38,10).
                if (p <= 0 || p > 38) { p = 38; s = Math.Min(s, 10); }
                if (s > p) s = p;
                ct.Precision = (byte)p; ct.Scale = (byte)s;
            }
            else if (type == typeof(double)) ct.Kind = Kind.Float;
            else if (type == typeof(float)) ct.Kind = Kind.Real;
            else if (type == typeof(DateTime) || type == typeof(DateTimeOffset) || type == typeof(DateOnly)) ct.Kind = provider == MySqlDbType.Date || provider == MySqlDbType.Newdate ? Kind.Date : Kind.DateTime;
            else if (type == typeof(TimeSpan) || type == typeof(TimeOnly)) ct.Kind = Kind.Time;
            else if (type == typeof(Guid)) ct.Kind = Kind.Guid;
            else if (type == typeof(byte[])) { ct.Kind = Kind.VarBinary; ct.Size = size > 0 && size <= 8000 ? size : -1; }
            else if (provider == MySqlDbType.Null) ct.Kind = Kind.Null;
            else { ct.Kind = Kind.NVarChar; ct.Size = size > 0 && size <= 4000 ? size : -1; }
            return ct;
        }
    }
}
