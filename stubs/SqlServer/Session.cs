// SQL Server stand-in: one client connection. Answers PRELOGIN and LOGIN7 (integrated security
// accepted unverified), then runs SQL batches, RPCs (sp_executesql and stored procedures by
// name) and transaction requests on a MariaDB connection of its own, and sends MariaDB's results
// back as TDS tokens.
using System.Data;
using System.Diagnostics;
using System.Globalization;
using System.Net.Sockets;
using System.Text;
using MySqlConnector;

namespace SqlServerStandIn;

/// <summary>
/// Every session runs as MariaDB's root user, whatever login was given, so none of SQL Server's
/// per-login permissions or default databases apply.
/// </summary>
sealed class Session
{
    static int _count;
    static readonly object AttachLock = new();
    static readonly HashSet<string> SystemCatalogs = new(StringComparer.OrdinalIgnoreCase) { "master", "tempdb", "model", "msdb" };

    readonly int _id = Interlocked.Increment(ref _count);
    readonly Socket _sock;
    readonly TdsStream _tds;
    readonly Options _o;
    MySqlConnection _db;
    string _loginCatalog, _catalog;
    long _rowCount;
    bool _noCount;
    int _tranCount;
    long _tranId;
    readonly Dictionary<string, string> _inputs = new(StringComparer.OrdinalIgnoreCase);
    readonly Dictionary<string, object> _inputValues = new(StringComparer.OrdinalIgnoreCase);
    SqlError _lastError;

    sealed class ReturnSignal : Exception { }
    sealed class AlreadyReported : Exception { }   // a nested batch failed and wrote its ERROR token
    sealed record RpcParam(string Name, byte Status, TdsType Type, object Value) { public bool Output => (Status & 1) != 0; }
    sealed record ProcArg(string Name, bool Output, string Expr, string Target);

    public Session(Socket s, Options o)
    {
        _sock = s; _o = o; _tds = new TdsStream(new NetworkStream(s, true));
    }

    public void Run()
    {
        Log.Info(_id, "connected");
        try
        {
            while (true)
            {
                var m = _tds.Read();
                if (m == null) break;
                var (type, status, body) = m.Value;
                if ((status & 0x08) != 0 && _db != null) ResetConnection();
                switch (type)
                {
                    case 0x12: PreLogin(); break;
                    case 0x10: if (!Login(body)) return; break;
                    case 0x01: Batch(body); break;
                    case 0x03: Rpc(body); break;
                    case 0x0E: TransactionManager(body); break;
                    // Messages are read and answered one at a time, so an attention that arrives
                    // here only gets its acknowledging DONE. SQL Server would cancel a request
                    // that is still running.
                    case 0x06: { var w = new TokenWriter(); w.Done(0xFD, TokenWriter.DoneAttn, 0, 0); _tds.Send(w.ToArray()); break; }
                    default: Log.Info(_id, $"unhandled message type 0x{type:X2}"); break;
                }
            }
        }
        catch (Exception e) when (e is IOException or SocketException or ObjectDisposedException) { }
        catch (Exception e) { Log.Info(_id, "connection error: " + e); }
        finally
        {
            _db?.Dispose();
            try { _sock.Close(); } catch { }
            Log.Info(_id, "closed");
        }
    }

    // ---------------------------------------------------------------- login

    void PreLogin()
    {
        // The PRELOGIN reply is fixed and ignores the client's own options. Its encryption option
        // always says encryption is not supported, unlike SQL Server, which can negotiate TLS.
        var opts = new (byte tok, byte[] val)[] { (0, new byte[] { 15, 0, 0x0F, 0xA0, 0, 0 }), (1, new byte[] { 2 }), (2, new byte[] { 0 }), (3, Array.Empty<byte>()), (4, new byte[] { 0 }) };
        var hdr = new List<byte>(); var data = new List<byte>();
        int hdrLen = 5 * opts.Length + 1;
        foreach (var (tok, val) in opts)
        {
            int off = hdrLen + data.Count;
            hdr.AddRange(new[] { tok, (byte)(off >> 8), (byte)off, (byte)(val.Length >> 8), (byte)val.Length });
            data.AddRange(val);
        }
        hdr.Add(0xFF); hdr.AddRange(data);
        _tds.Send(hdr.ToArray());
    }

    bool Login(byte[] b)
    {
        uint packetSize = BitConverter.ToUInt32(b, 8);
        string Field(int at) { int off = BitConverter.ToUInt16(b, at), len = BitConverter.ToUInt16(b, at + 2); return len == 0 ? "" : Encoding.Unicode.GetString(b, off, len * 2); }
        string host = Field(36), app = Field(48), catalog = Field(68), attach = Field(82);
        _tds.PacketSize = (int)Math.Clamp(packetSize, 512u, 32767u);
        // With no catalog in the login this stub always uses master. SQL Server would use the
        // login's configured default database.
        if (catalog == "") catalog = "master";
        Log.Info(_id, $"login host={host} app={app} catalog={catalog}" + (attach != "" ? $" attach={attach}" : ""));
        var w = new TokenWriter();
        try
        {
            Open(catalog, attach);
        }
        catch (SqlError e)
        {
            w.Message(true, e.Number, e.Message, e.Class, _o.ServerName);
            w.Message(true, 18456, $"Login failed for user '{host}\\{Environment.UserName}'.", 14, _o.ServerName);
            w.Done(0xFD, TokenWriter.DoneError, 0, 0);
            _tds.Send(w.ToArray());
            Log.Failed(_id, catalog, "LOGIN", null, e.Message);
            return false;
        }
        _loginCatalog = _catalog = catalog;
        w.EnvChange(1, catalog, "master");
        w.Message(false, 5701, $"Changed database context to '{catalog}'.", 0, _o.ServerName);
        w.EnvChangeBytes(7, TokenWriter.Collation, Array.Empty<byte>());
        w.EnvChange(2, "us_english", "");
        w.Message(false, 5703, "Changed language setting to us_english.", 0, _o.ServerName);
        w.LoginAck();
        w.EnvChange(4, _tds.PacketSize.ToString(CultureInfo.InvariantCulture), "4096");
        w.Done(0xFD, 0, 0, 0);
        _tds.Send(w.ToArray());
        return true;
    }

    string ConnectionString(string database) => new MySqlConnectionStringBuilder
    {
        Server = _o.MariaDbSocket, ConnectionProtocol = MySqlConnectionProtocol.UnixSocket, UserID = "root",
        Database = database ?? "", AllowUserVariables = true, NoBackslashEscapes = true, Pooling = false,
        ConvertZeroDateTime = true, DefaultCommandTimeout = 0, CharacterSet = "utf8mb4", IgnoreCommandTransaction = true,
    }.ConnectionString;

    /// <summary>Opens the MariaDB connection for a catalog; a catalog that does not exist is created
    /// from the AttachDBFilename file (a MariaDB SQL script) when the login names one.</summary>
    void Open(string catalog, string attach)
    {
        string database = SystemCatalogs.Contains(catalog) ? null : catalog;
        if (database != null && !DatabaseExists(database))
        {
            if (string.IsNullOrEmpty(attach))
                throw new SqlError(4060, $"Cannot open database \"{catalog}\" requested by the login. The login failed.", 11);
            Attach(catalog, attach);
        }
        _db = new MySqlConnection(ConnectionString(database));
        _db.Open();
        InitSession();
    }

    void InitSession()
    {
        Scalar("SET SESSION sql_mode = CONCAT(@@sql_mode, ',NO_BACKSLASH_ESCAPES')");
    }

    bool DatabaseExists(string name)
    {
        using var c = new MySqlConnection(ConnectionString(null));
        c.Open();
        using var cmd = new MySqlCommand("SELECT COUNT(*) FROM information_schema.SCHEMATA WHERE SCHEMA_NAME = @n", c);
        cmd.Parameters.AddWithValue("@n", name);
        return Convert.ToInt64(cmd.ExecuteScalar()) > 0;
    }

    void AdminExec(string sql)
    {
        using var c = new MySqlConnection(ConnectionString(null));
        c.Open();
        using var cmd = new MySqlCommand(sql, c);
        cmd.ExecuteNonQuery();
    }

    void Attach(string catalog, string file)
    {
        lock (AttachLock)
        {
            if (DatabaseExists(catalog)) return;
            string path = PathMap.ToLocal(file, false);
            if (!File.Exists(path))
                throw new SqlError(5120, $"Unable to open the physical file \"{file}\". Operating system error 2: \"2(The system cannot find the file specified.)\".", 16);
            AdminExec($"CREATE DATABASE {Rewriter.Quote(catalog)}");
            // A script with DELIMITER lines (mariadb-dump's) goes through the mariadb client; any
            // other is sent as one multi-statement batch, so a procedure body needs no DELIMITER.
            string script = File.ReadAllText(path);
            var (code, err) = (0, "");
            if (System.Text.RegularExpressions.Regex.IsMatch(script, @"^\s*DELIMITER\s", System.Text.RegularExpressions.RegexOptions.Multiline | System.Text.RegularExpressions.RegexOptions.IgnoreCase))
                (code, err) = Tool.Run("mariadb", new[] { $"--socket={_o.MariaDbSocket}", "-uroot", $"--database={catalog}" }, stdinFile: path);
            else
            {
                try
                {
                    using var c = new MySqlConnection(ConnectionString(catalog));
                    c.Open();
                    using var cmd = new MySqlCommand(script, c) { CommandTimeout = 0 };
                    cmd.ExecuteNonQuery();
                }
                catch (MySqlException e) { (code, err) = (1, e.Message); }
            }
            if (code != 0)
            {
                AdminExec($"DROP DATABASE {Rewriter.Quote(catalog)}");
                throw new SqlError(1813, $"Could not open new database '{catalog}'. CREATE DATABASE is aborted. ({err.Trim()})", 16);
            }
            Log.Info(_id, $"attached {path} as database {catalog}");
        }
    }

    void ResetConnection()
    {
        _db.ResetConnectionAsync().GetAwaiter().GetResult();
        InitSession();
        if (!string.Equals(_catalog, _loginCatalog, StringComparison.OrdinalIgnoreCase) && !SystemCatalogs.Contains(_loginCatalog))
            _db.ChangeDatabase(_loginCatalog);
        _catalog = _loginCatalog;
        _noCount = false; _tranCount = 0; _tranId = 0; _rowCount = 0;
    }

    // ---------------------------------------------------------------- requests

    void Batch(byte[] body)
    {
        var r = new TdsReader(body);
        r.SkipAllHeaders();
        string sql = Encoding.Unicode.GetString(body, r.P, body.Length - r.P);
        var w = new TokenWriter();
        _inputs.Clear(); _inputValues.Clear();
        bool ok = RunText(w, sql, false);
        w.Done(0xFD, ok ? TokenWriter.DoneFinal : TokenWriter.DoneError, 0, 0);
        _tds.Send(w.ToArray());
    }

    void Rpc(byte[] body)
    {
        var r = new TdsReader(body);
        r.SkipAllHeaders();
        var w = new TokenWriter();
        while (r.More)
        {
            int nl = r.U16(); string proc; int procId = 0;
            // Only proc ID 10, sp_executesql, is known. SQL Server also accepts the other
            // well-known IDs, such as those for sp_prepare, sp_execute and the cursor procedures;
            // this stub rejects them with error 2812.
            if (nl == 0xFFFF) { procId = r.U16(); proc = procId == 10 ? "sp_executesql" : $"ProcID {procId}"; }
            else proc = r.UStr(nl);
            r.U16(); // option flags
            var ps = new List<RpcParam>();
            bool bad = false;
            while (r.More && r.B[r.P] != 0xFF && r.B[r.P] != 0x80 && r.B[r.P] != 0xFE)
            {
                string name = r.BVarChar(); byte status = r.U8();
                try
                {
                    var type = TdsType.ReadTypeInfo(r);
                    ps.Add(new RpcParam(name, status, type, type.ReadValue(r)));
                }
                catch (NotSupportedException e)
                {
                    w.Message(true, 8016, $"The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. {e.Message}", 16, _o.ServerName);
                    bad = true; r.P = r.B.Length; break;
                }
            }
            bool more = r.More;
            if (more) r.P++;
            bool ok = !bad && RunRpc(w, proc, ps);
            w.Done(0xFE, (ushort)((ok ? 0 : TokenWriter.DoneError) | (more ? TokenWriter.DoneMore : 0)), 0, 0);
        }
        _tds.Send(w.ToArray());
    }

    bool RunRpc(TokenWriter w, string proc, List<RpcParam> ps)
    {
        _inputs.Clear(); _inputValues.Clear();
        string bare = proc.Split('.').Last().Trim('[', ']');
        if (bare.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
        {
            string stmt = ps.Count > 0 ? ps[0].Value as string ?? "" : "";
            // The second sp_executesql parameter, the parameter declaration string, is skipped.
            // Declared types are never checked or applied, unlike SQL Server, which validates the
            // values against them.
            var values = ps.Skip(2).ToList();
            var outs = new List<(int ordinal, string name, TdsType type, string var)>();
            var init = new List<string>();
            for (int i = 0; i < values.Count; i++)
            {
                var p = values[i];
                if (p.Output) { outs.Add((i + 2, p.Name, p.Type, UserVar(p.Name))); init.Add($"{UserVar(p.Name)} = {Literal(p.Value)}"); }
                else { _inputs[p.Name] = Literal(p.Value); _inputValues[p.Name] = p.Value; }
            }
            try
            {
                if (init.Count > 0) Scalar("SET " + string.Join(", ", init));
            }
            catch (MySqlException e) { w.Message(true, 50000, e.Message, 16, _o.ServerName); return false; }
            bool ok = RunText(w, stmt, true);
            w.ReturnStatus(ok ? 0 : -6);
            if (ok) WriteOutputs(w, outs);
            return ok;
        }
        if (bare.Equals("sp_reset_connection", StringComparison.OrdinalIgnoreCase)) { ResetConnection(); w.ReturnStatus(0); return true; }
        if (proc.StartsWith("ProcID", StringComparison.Ordinal))
        {
            w.Message(true, 2812, $"Could not find stored procedure '{proc}'.", 16, _o.ServerName);
            return false;
        }
        try
        {
            var args = new List<ProcArg>();
            var outs = new List<(int ordinal, string name, TdsType type, string var)>();
            for (int i = 0; i < ps.Count; i++)
            {
                var p = ps[i];
                string target = p.Output ? UserVar("__out_" + i) : null;
                if (p.Output) outs.Add((i, p.Name, p.Type, target));
                args.Add(new ProcArg(p.Name, p.Output, Literal(p.Value), target));
            }
            CallProcedure(w, proc, args, true, proc);
            // The return status sent for a stored procedure call is always 0, whatever the
            // procedure did. SQL Server sends the procedure's RETURN value.
            w.ReturnStatus(0);
            WriteOutputs(w, outs);
            return true;
        }
        catch (SqlError e) { WriteError(w, e); return false; }
    }

    /// <summary>RETURNVALUE tokens for output parameters, read from the MariaDB user variables that held them.</summary>
    void WriteOutputs(TokenWriter w, List<(int ordinal, string name, TdsType type, string var)> outs)
    {
        if (outs.Count == 0) return;
        using var cmd = new MySqlCommand("SELECT " + string.Join(", ", outs.Select(o => o.var)), _db);
        using var rd = cmd.ExecuteReader();
        rd.Read();
        for (int i = 0; i < outs.Count; i++)
            w.ReturnValue(outs[i].ordinal, outs[i].name, outs[i].type.Nullable(), rd.IsDBNull(i) ? null : rd.GetValue(i));
    }

    /// <summary>Transaction names in these requests carry their length in bytes, not characters.</summary>
    static string TmName(TdsReader r) { int n = r.U8(); return Encoding.Unicode.GetString(r.Bytes(n)); }

    void TransactionManager(byte[] body)
    {
        var r = new TdsReader(body);
        r.SkipAllHeaders();
        int req = r.U16();
        var w = new TokenWriter();
        try
        {
            switch (req)
            {
                case 5: { byte iso = r.U8(); TmName(r); SetIsolation(iso); Begin(w); break; }
                case 7: case 8:
                    {
                        string name = r.More ? TmName(r) : "";
                        byte flags = r.More ? r.U8() : (byte)0;
                        if (req == 7) Commit(w, true); else Rollback(w, name);
                        if ((flags & 1) != 0) { byte iso = r.U8(); TmName(r); SetIsolation(iso); Begin(w); }
                        break;
                    }
                case 9: { string name = TmName(r); Scalar($"SAVEPOINT {Rewriter.Quote(name)}"); break; }
                // Transaction manager requests other than begin, commit, rollback and save are
                // refused with error 8509, for example DTC promotion. SQL Server serves those
                // requests.
                default: throw new SqlError(8509, $"Transaction manager request {req} is not supported.");
            }
            w.Done(0xFD, 0, 0, 0);
        }
        catch (SqlError e) { WriteError(w, e); w.Done(0xFD, TokenWriter.DoneError, 0, 0); }
        catch (MySqlException e) { WriteError(w, Errors.Map(e, "")); w.Done(0xFD, TokenWriter.DoneError, 0, 0); }
        _tds.Send(w.ToArray());
    }

    void SetIsolation(byte iso)
    {
        string level = iso switch { 1 => "READ UNCOMMITTED", 2 => "READ COMMITTED", 3 => "REPEATABLE READ", 4 => "SERIALIZABLE", 5 => "REPEATABLE READ", _ => null };
        if (level != null) Scalar("SET SESSION TRANSACTION ISOLATION LEVEL " + level);
    }

    void Begin(TokenWriter w)
    {
        if (_tranCount++ > 0) return;
        Scalar("START TRANSACTION");
        _tranId = Environment.TickCount64 ^ ((long)_id << 40);
        w.EnvChangeBytes(8, BitConverter.GetBytes(_tranId), Array.Empty<byte>());
    }

    void Commit(TokenWriter w, bool all)
    {
        if (_tranCount == 0) throw new SqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        if (!all && --_tranCount > 0) return;
        _tranCount = 0;
        Scalar("COMMIT");
        w.EnvChangeBytes(9, Array.Empty<byte>(), BitConverter.GetBytes(_tranId));
        _tranId = 0;
    }

    void Rollback(TokenWriter w, string savepoint)
    {
        if (!string.IsNullOrEmpty(savepoint) && _tranCount > 0)
        {
            try { Scalar($"ROLLBACK TO SAVEPOINT {Rewriter.Quote(savepoint)}"); return; }
            catch (MySqlException) { }
        }
        if (_tranCount == 0) throw new SqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        _tranCount = 0;
        Scalar("ROLLBACK");
        w.EnvChangeBytes(10, Array.Empty<byte>(), BitConverter.GetBytes(_tranId));
        _tranId = 0;
    }

    // ---------------------------------------------------------------- statements

    /// <summary>Runs a T-SQL batch; false after an error (already written as an ERROR token).</summary>
    bool RunText(TokenWriter w, string sql, bool inProc)
    {
        List<Stmt> stmts;
        try { stmts = Parser.Parse(sql); }
        catch (SqlError e)
        {
            Log.Failed(_id, _catalog, sql, null, e.Message);
            WriteError(w, e);
            return false;
        }
        try
        {
            foreach (var s in stmts) Exec(w, s, inProc);
            return true;
        }
        catch (ReturnSignal) { return true; }
        catch (AlreadyReported) { return false; }
        catch (SqlError e)
        {
            WriteError(w, e);
            return false;
        }
        catch (Exception e) when (e is not IOException and not SocketException)
        {
            Log.Failed(_id, _catalog, sql, null, "stand-in error: " + e);
            WriteError(w, new SqlError(50000, "SQL Server stand-in error: " + e.Message));
            return false;
        }
    }

    void WriteError(TokenWriter w, SqlError e)
    {
        _lastError = e;
        w.Message(true, e.Number, e.Message, e.Class, _o.ServerName);
    }

    void Exec(TokenWriter w, Stmt s, bool inProc)
    {
        switch (s)
        {
            case IfStmt i:
                {
                    string cond = Rewrite(i.Cond);
                    object v = Run(() => Scalar($"SELECT CASE WHEN {cond} THEN 1 ELSE 0 END"), "IF " + Lexer.Text(i.Cond), cond);
                    var branch = Convert.ToInt32(v) == 1 ? i.Then : i.Else;
                    if (branch != null) Exec(w, branch, inProc);
                    break;
                }
            case BlockStmt b:
                foreach (var x in b.Body) Exec(w, x, inProc);
                break;
            case TryStmt t:
                try { Exec(w, t.Try, inProc); }
                catch (SqlError e) { _lastError = e; if (t.Catch != null) Exec(w, t.Catch, inProc); }
                break;
            case SimpleStmt x:
                Simple(w, x, inProc);
                break;
        }
    }

    string Rewrite(List<Tok> toks) => new Rewriter(v => _inputs.TryGetValue(v, out var lit) ? lit : UserVar(v), _rowCount).Rewrite(toks);

    public static string UserVar(string name) => "@" + Rewriter.Quote(name.TrimStart('@'));

    T Run<T>(Func<T> f, string tsql, string sql)
    {
        try { return f(); }
        catch (MySqlException e)
        {
            Log.Failed(_id, _catalog, tsql, sql, e.Message);
            throw Errors.Map(e, tsql);
        }
    }

    object Scalar(string sql)
    {
        using var cmd = new MySqlCommand(sql, _db);
        return cmd.ExecuteScalar();
    }

    byte DoneToken(bool inProc) => inProc ? (byte)0xFF : (byte)0xFD;

    void Simple(TokenWriter w, SimpleStmt s, bool inProc)
    {
        var toks = s.Toks.Where(t => t.Significant).ToList();
        string first = s.First;
        switch (first)
        {
            case "SET": Set(s, toks); return;
            case "DECLARE": Declare(s, toks); return;
            case "USE": Use(w, toks); return;
            case "BEGIN": Begin(w); return;
            case "COMMIT": Commit(w, false); return;
            case "ROLLBACK":
                Rollback(w, toks.Count > 2 ? toks[2].Name : toks.Count == 2 && !toks[1].IsWord("TRAN") && !toks[1].IsWord("TRANSACTION") && !toks[1].IsWord("WORK") ? toks[1].Name : null);
                return;
            case "SAVE": Run(() => Scalar($"SAVEPOINT {Rewriter.Quote(toks[^1].Name)}"), s.Text, null); return;
            case "BACKUP": Backup.Run(this, w, toks, s.Text); return;
            case "EXEC": case "EXECUTE": ExecStatement(w, s, toks, inProc); return;
            case "PRINT": w.Message(false, 0, Convert.ToString(EvalExpr(toks.Skip(1).ToList(), s.Text), CultureInfo.InvariantCulture), 0, _o.ServerName); return;
            case "RAISERROR": RaiseError(w, s, toks); return;
            case "THROW":
                // With no arguments, THROW rethrows the last recorded error even outside a CATCH
                // block, where SQL Server raises an error instead. With arguments, the third one
                // (the state) is never read and the class is always 16.
                if (toks.Count == 1 && _lastError != null) throw _lastError;
                {
                    var parts = Split(toks.Skip(1).ToList());
                    throw new SqlError(Convert.ToInt32(EvalExpr(parts[0], s.Text)), Convert.ToString(EvalExpr(parts[1], s.Text)), 16);
                }
            // RETURN stops the current text at once and any return value after it is not
            // evaluated. The caller of a nested EXEC or sp_executesql still sees the text as
            // successful.
            case "RETURN": throw new ReturnSignal();
        }
        if (first == "SELECT" && toks.Count > 2 && toks[1].Kind == TK.Var && toks[2].Kind == TK.Op && toks[2].Text == "=")
        {
            // SELECT @v = expr, ... assigns and returns no rows: MariaDB's @v := expr, with the rows dropped
            var t2 = new List<Tok>(s.Toks);
            int depth = 0;
            for (int k = 0; k < t2.Count; k++)
            {
                if (t2[k].Kind == TK.LParen) depth++; else if (t2[k].Kind == TK.RParen) depth--;
                if (depth == 0 && t2[k].IsWord("FROM")) break;
                if (depth == 0 && t2[k].Kind == TK.Op && t2[k].Text == "=" && t2.Take(k).LastOrDefault(x => x.Significant)?.Kind == TK.Var)
                    t2[k] = new Tok { Kind = TK.Op, Text = ":=" };
            }
            RunSql(w, Rewrite(t2), inProc, s.Text, "ASSIGN");
            return;
        }
        if (Rewriter.Ignored(toks)) { Log.Failed(_id, _catalog, s.Text, null, "ignored (no MariaDB counterpart)"); return; }
        string sql = Rewrite(s.Toks);
        RunSql(w, sql, inProc, s.Text, first);
    }

    /// <summary>Runs one MariaDB statement and writes its result sets and DONE tokens.</summary>
    public void RunSql(TokenWriter w, string sql, bool inProc, string tsql, string kind)
    {
        Log.Statement(_id, tsql, sql);
        Run(() =>
        {
            using var cmd = new MySqlCommand(sql, _db) { CommandTimeout = 0 };
            using var rd = cmd.ExecuteReader();
            bool results = false; long rows = 0;
            do
            {
                if (rd.FieldCount > 0)
                {
                    results = true;
                    if (kind == "ASSIGN") { rows = 0; while (rd.Read()) rows++; }
                    else rows = Results.Write(w, rd);
                    w.Done(DoneToken(inProc), (ushort)(TokenWriter.DoneMore | (_noCount ? 0 : TokenWriter.DoneCount)), TokenWriter.CmdSelect, rows);
                }
            } while (rd.NextResult());
            rd.Close();
            if (!results)
            {
                rows = Math.Max(0, rd.RecordsAffected);
                ushort cmdCode = kind switch { "INSERT" => TokenWriter.CmdInsert, "UPDATE" => TokenWriter.CmdUpdate, "DELETE" => TokenWriter.CmdDelete, "MERGE" => TokenWriter.CmdUpdate, _ => (ushort)0 };
                bool count = !_noCount && (cmdCode != 0 || kind == "CALL");
                w.Done(DoneToken(inProc), (ushort)(TokenWriter.DoneMore | (count ? TokenWriter.DoneCount : 0)), cmdCode == 0 ? TokenWriter.CmdExec : cmdCode, rows);
            }
            _rowCount = rows;
            return 0;
        }, tsql, sql);
    }

    static List<List<Tok>> Split(List<Tok> toks)
    {
        var r = new List<List<Tok>> { new() };
        int d = 0;
        foreach (var t in toks)
        {
            if (t.Kind == TK.LParen) d++; else if (t.Kind == TK.RParen) d--;
            if (t.Kind == TK.Comma && d == 0) { r.Add(new()); continue; }
            r[^1].Add(t);
        }
        return r;
    }

    object EvalExpr(List<Tok> toks, string tsql)
    {
        string e = Rewrite(toks);
        return Run(() => Scalar("SELECT " + e), tsql, "SELECT " + e);
    }

    void Set(SimpleStmt s, List<Tok> toks)
    {
        if (toks.Count > 1 && toks[1].Kind == TK.Var)
        {
            string sql = "SET " + UserVar(toks[1].Text) + " " + Rewrite(s.Toks.SkipWhile(t => t.Kind != TK.Var).Skip(1).ToList());
            Log.Statement(_id, s.Text, sql);
            Run(() => Scalar(sql), s.Text, sql);
            return;
        }
        string opt = toks.Count > 1 ? toks[1].Up : "";
        if (opt == "NOCOUNT") { _noCount = toks.Count > 2 && toks[2].IsWord("ON"); return; }
        if (opt == "TRANSACTION")
        {
            string level = string.Join(" ", toks.Skip(4).Select(t => t.Text.ToUpperInvariant()));
            // SNAPSHOT is run as REPEATABLE READ, unlike SQL Server, which keeps a separate
            // row-versioning snapshot level.
            Run(() => Scalar("SET SESSION TRANSACTION ISOLATION LEVEL " + (level == "SNAPSHOT" ? "REPEATABLE READ" : level)), s.Text, null);
            return;
        }
        // session options (ANSI_NULLS, QUOTED_IDENTIFIER, XACT_ABORT, IDENTITY_INSERT, DATEFORMAT, ...) have no MariaDB counterpart here
        Log.Failed(_id, _catalog, s.Text, null, "ignored (session option)");
    }

    void Declare(SimpleStmt s, List<Tok> toks)
    {
        var sets = new List<string>();
        foreach (var item in Split(toks.Skip(1).ToList()))
        {
            if (item.Count == 0 || item[0].Kind != TK.Var) throw new SqlError(102, $"Incorrect syntax near '{s.Text}'.");
            if (item.Any(t => t.IsWord("TABLE") || t.IsWord("CURSOR")))
            {
                Log.Failed(_id, _catalog, s.Text, null, "table and cursor variables are not supported");
                throw new SqlError(50000, "The SQL Server stand-in does not support table or cursor variables.");
            }
            int eq = item.FindIndex(t => t.Kind == TK.Op && t.Text == "=");
            sets.Add($"{UserVar(item[0].Text)} = {(eq < 0 ? "NULL" : Rewrite(item.Skip(eq + 1).ToList()))}");
        }
        string sql = "SET " + string.Join(", ", sets);
        Log.Statement(_id, s.Text, sql);
        Run(() => Scalar(sql), s.Text, sql);
    }

    void Use(TokenWriter w, List<Tok> toks)
    {
        string name = toks.Count > 1 ? toks[1].Name : "";
        // USE of master, tempdb, model or msdb leaves the MariaDB connection in its previous
        // database, so only the reported catalog changes. In SQL Server those are real databases
        // that the session moves into.
        if (!SystemCatalogs.Contains(name))
        {
            RequireDatabase(name);
            _db.ChangeDatabase(name);
        }
        w.EnvChange(1, name, _catalog);
        w.Message(false, 5701, $"Changed database context to '{name}'.", 0, _o.ServerName);
        _catalog = name;
    }

    void RaiseError(TokenWriter w, SimpleStmt s, List<Tok> toks)
    {
        var inner = toks.Skip(1).ToList();
        if (inner.Count > 0 && inner[0].Kind == TK.LParen) inner = inner.Skip(1).Take(inner.Count - 2).ToList();
        var parts = Split(inner);
        string msg = Convert.ToString(EvalExpr(parts[0], s.Text), CultureInfo.InvariantCulture) ?? "";
        // The third RAISERROR argument, the state, is skipped. A severity above 18 is sent as 18,
        // whereas SQL Server requires WITH LOG for such severities and ends the connection from 20
        // up.
        int sev = parts.Count > 1 ? Convert.ToInt32(EvalExpr(parts[1], s.Text)) : 16;
        var args = parts.Skip(3).Select(p => Convert.ToString(EvalExpr(p, s.Text), CultureInfo.InvariantCulture)).ToList();
        int a = 0;
        msg = System.Text.RegularExpressions.Regex.Replace(msg, "%[-+ 0#]*\\d*[sdiuxX]", m => a < args.Count ? args[a++] : m.Value);
        if (sev > 10) throw new SqlError(50000, msg, (byte)Math.Min(sev, 18));
        w.Message(false, 50000, msg, (byte)sev, _o.ServerName);
    }

    /// <summary>EXEC proc args / EXEC('sql') inside a batch.</summary>
    void ExecStatement(TokenWriter w, SimpleStmt s, List<Tok> toks, bool inProc)
    {
        int i = 1;
        if (i < toks.Count && toks[i].Kind == TK.LParen)
        {
            var inner = toks.Skip(i + 1).Take(toks.Count - i - 2).ToList();
            string dyn = Convert.ToString(EvalExpr(inner, s.Text), CultureInfo.InvariantCulture);
            RunNested(w, dyn, inProc);
            return;
        }
        string rcVar = null;
        if (i + 1 < toks.Count && toks[i].Kind == TK.Var && toks[i + 1].Text == "=") { rcVar = toks[i].Text; i += 2; }
        int nameAt = i;
        for (; i < toks.Count && (toks[i].IsName || toks[i].Kind == TK.Dot); i++) { }
        string procName = string.Concat(toks.GetRange(nameAt, i - nameAt).Select(t => t.Name));
        if (procName.Split('.').Last().Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
        {
            ExecuteSql(w, s, toks.Skip(i).ToList(), inProc);
            return;
        }
        var args = new List<ProcArg>();
        foreach (var part in Split(toks.Skip(i).ToList()).Where(p => p.Count > 0))
        {
            string pname = null; var val = part;
            if (part.Count > 2 && part[0].Kind == TK.Var && part[1].Text == "=") { pname = part[0].Text; val = part.Skip(2).ToList(); }
            bool output = StripOutput(ref val);
            string target = output && val.Count == 1 && val[0].Kind == TK.Var ? UserVar(val[0].Text) : null;
            args.Add(new ProcArg(pname, output, Rewrite(val), target));
        }
        CallProcedure(w, procName, args, inProc, s.Text);
        // The return-code variable of EXEC @rc = proc is always set to 0, not to the procedure's
        // RETURN value as in SQL Server.
        if (rcVar != null) Scalar($"SET {UserVar(rcVar)} = 0");
    }

    /// <summary>EXEC sp_executesql N'stmt' [, N'@p int, ...', @p = value [OUTPUT], ...] inside a batch.</summary>
    void ExecuteSql(TokenWriter w, SimpleStmt s, List<Tok> argToks, bool inProc)
    {
        var parts = Split(argToks).Where(p => p.Count > 0).ToList();
        if (parts.Count == 0) throw new SqlError(201, "Procedure or function 'sp_executesql' expects parameter '@statement', which was not supplied.");
        string stmt = Convert.ToString(EvalExpr(parts[0].SkipWhile(t => t.Kind == TK.Var || t.Text == "=").ToList(), s.Text), CultureInfo.InvariantCulture);
        var sets = new List<string>(); var outs = new List<string>();
        foreach (var part in parts.Skip(2))
        {
            if (part.Count < 3 || part[0].Kind != TK.Var || part[1].Text != "=") throw new SqlError(102, $"Incorrect syntax near '{s.Text}'.");
            var val = part.Skip(2).ToList();
            if (StripOutput(ref val)) outs.Add($"{Rewrite(val)} = {UserVar(part[0].Text)}");
            sets.Add($"{UserVar(part[0].Text)} = {Rewrite(val)}");
        }
        if (sets.Count > 0) Run(() => Scalar("SET " + string.Join(", ", sets)), s.Text, null);
        RunNested(w, stmt, inProc);
        if (outs.Count > 0) Run(() => Scalar("SET " + string.Join(", ", outs)), s.Text, null);
    }

    /// <summary>Runs a batch given inside a statement (EXEC('...'), sp_executesql) with no inputs of its own.</summary>
    void RunNested(TokenWriter w, string sql, bool inProc)
    {
        var saved = new Dictionary<string, string>(_inputs, StringComparer.OrdinalIgnoreCase);
        _inputs.Clear();
        try { if (!RunText(w, sql, inProc)) throw new AlreadyReported(); }
        finally { foreach (var kv in saved) _inputs[kv.Key] = kv.Value; }
    }

    /// <summary>Drops a trailing OUTPUT (or OUT) from an argument; true when there was one.</summary>
    static bool StripOutput(ref List<Tok> val)
    {
        bool output = val.Count > 1 && (val[^1].IsWord("OUTPUT") || val[^1].IsWord("OUT"));
        if (output) val = val.Take(val.Count - 1).ToList();
        return output;
    }

    /// <summary>Calls a MariaDB procedure for a T-SQL procedure call: the arguments are matched to
    /// the procedure's parameters by name (else by position); OUT/INOUT parameters go through
    /// user variables so their values can be read back.</summary>
    void CallProcedure(TokenWriter w, string procText, List<ProcArg> args, bool inProc, string tsql)
    {
        var parts = Lexer.Lex(procText).Where(t => t.IsName).Select(t => t.Name).ToList();
        string routine = parts.LastOrDefault() ?? "";
        string db = parts.Count >= 3 ? parts[^3] : (_db.Database == "" ? null : _db.Database);
        var pars = new List<(string name, string mode)>();
        bool exists;
        using (var cmd = new MySqlCommand("SELECT COUNT(*) FROM information_schema.ROUTINES WHERE ROUTINE_SCHEMA = @d AND ROUTINE_NAME = @n AND ROUTINE_TYPE = 'PROCEDURE'", _db))
        {
            cmd.Parameters.AddWithValue("@d", db); cmd.Parameters.AddWithValue("@n", routine);
            exists = db != null && Convert.ToInt64(cmd.ExecuteScalar()) > 0;
        }
        if (!exists)
        {
            Log.Failed(_id, _catalog, tsql, null, "no such procedure");
            throw new SqlError(2812, $"Could not find stored procedure '{procText}'.");
        }
        using (var cmd = new MySqlCommand("SELECT PARAMETER_NAME, PARAMETER_MODE FROM information_schema.PARAMETERS WHERE SPECIFIC_SCHEMA = @d AND SPECIFIC_NAME = @n " +
            "AND ROUTINE_TYPE = 'PROCEDURE' AND ORDINAL_POSITION > 0 ORDER BY ORDINAL_POSITION", _db))
        {
            cmd.Parameters.AddWithValue("@d", db); cmd.Parameters.AddWithValue("@n", routine);
            using var rd = cmd.ExecuteReader();
            while (rd.Read()) pars.Add((rd.GetString(0), rd.GetString(1)));
        }
        var used = new HashSet<ProcArg>();
        var positional = args.Where(a => string.IsNullOrEmpty(a.Name)).ToList();
        var callArgs = new List<string>(); var sets = new List<string>();
        for (int k = 0; k < pars.Count; k++)
        {
            var (pn, mode) = pars[k];
            var arg = args.FirstOrDefault(a => !string.IsNullOrEmpty(a.Name) && a.Name.TrimStart('@').Equals(pn, StringComparison.OrdinalIgnoreCase))
                      ?? (k < positional.Count ? positional[k] : null);
            if (arg == null)
                throw new SqlError(201, $"Procedure or function '{routine}' expects parameter '@{pn}', which was not supplied.");
            used.Add(arg);
            if (mode == "IN") { callArgs.Add(arg.Expr); continue; }
            string target = arg.Target ?? UserVar($"__tmp_{k}");
            if (mode == "INOUT" || arg.Target == null) sets.Add($"{target} = {arg.Expr}");
            callArgs.Add(target);
        }
        var extra = args.FirstOrDefault(a => !used.Contains(a));
        if (extra != null)
            throw extra.Name != null
                ? new SqlError(8145, $"{extra.Name} is not a parameter for procedure {routine}.")
                : new SqlError(8144, $"Procedure or function {routine} has too many arguments specified.");
        if (sets.Count > 0) Run(() => Scalar("SET " + string.Join(", ", sets)), tsql, null);
        string call = $"CALL {Rewriter.Quote(db)}.{Rewriter.Quote(routine)}({string.Join(", ", callArgs)})";
        RunSql(w, call, inProc, tsql, "CALL");
    }

    // ---------------------------------------------------------------- values

    /// <summary>A parameter value as a MariaDB literal (the session runs with NO_BACKSLASH_ESCAPES).</summary>
    public static string Literal(object v) => v switch
    {
        null or DBNull => "NULL",
        string s => Rewriter.Literal(s),
        bool b => b ? "1" : "0",
        byte[] a => a.Length == 0 ? "X''" : "X'" + Convert.ToHexString(a) + "'",
        DateTime d => "'" + d.ToString("yyyy-MM-dd HH:mm:ss.ffffff", CultureInfo.InvariantCulture) + "'",
        DateTimeOffset o => "'" + o.DateTime.ToString("yyyy-MM-dd HH:mm:ss.ffffff", CultureInfo.InvariantCulture) + "'",
        TimeSpan t => "'" + t.ToString("c", CultureInfo.InvariantCulture) + "'",
        Guid g => "'" + g.ToString("D") + "'",
        float f => f.ToString("R", CultureInfo.InvariantCulture),
        double d => d.ToString("R", CultureInfo.InvariantCulture),
        IFormattable f => f.ToString(null, CultureInfo.InvariantCulture),
        _ => Rewriter.Literal(v.ToString()),
    };

    // for Backup
    public Options Opt => _o;
    public string Catalog => _catalog;
    public int Id => _id;
    public void RequireDatabase(string name)
    {
        if (!DatabaseExists(name)) throw new SqlError(911, $"Database '{name}' does not exist. Make sure that the name is entered correctly.");
    }
    public string InputValue(string name) => _inputValues.TryGetValue(name, out var v) ? Convert.ToString(v, CultureInfo.InvariantCulture) : null;
}

/// <summary>Runs a command-line tool of MariaDB (mariadb, mariadb-dump).</summary>
static class Tool
{
    public static (int code, string stderr) Run(string exe, IEnumerable<string> args, string stdinFile = null)
    {
        var psi = new ProcessStartInfo(exe, args) { RedirectStandardError = true, RedirectStandardInput = stdinFile != null, UseShellExecute = false };
        using var p = Process.Start(psi);
        var err = p.StandardError.ReadToEndAsync();
        if (stdinFile != null)
        {
            using (var f = File.OpenRead(stdinFile)) f.CopyTo(p.StandardInput.BaseStream);
            p.StandardInput.Close();
        }
        p.WaitForExit();
        return (p.ExitCode, err.Result);
    }
}
