// SQL Server stand-in: rewrites one T-SQL statement (tokens from TSql.cs) into MariaDB SQL.
// The rules are tables and small cases below: to teach the stand-in a new construct, add an
// entry to Functions, CatalogViews, SysVars or MapType, or a case in Render.
using System.Globalization;
using System.Text;

namespace SqlServerStandIn;

sealed class Rewriter
{
    /// <summary>The MariaDB database that holds the stand-in's helper functions (see Helpers.cs).</summary>
    public const string H = "sqlserver_standin";

    /// <summary>T-SQL functions whose MariaDB form differs; the arguments arrive already rewritten.</summary>
    public static readonly Dictionary<string, Func<List<string>, string>> Functions = new(StringComparer.OrdinalIgnoreCase)
    {
        ["ISNULL"] = a => $"IFNULL({a[0]}, {a[1]})",
        ["LEN"] = a => $"CHAR_LENGTH(RTRIM({a[0]}))",
        ["DATALENGTH"] = a => $"OCTET_LENGTH({a[0]})",
        ["GETDATE"] = _ => "NOW(3)",
        ["GETUTCDATE"] = _ => "UTC_TIMESTAMP(3)",
        ["SYSDATETIME"] = _ => "NOW(6)",
        ["SYSUTCDATETIME"] = _ => "UTC_TIMESTAMP(6)",
        ["SYSDATETIMEOFFSET"] = _ => "NOW(6)",
        ["NEWID"] = _ => "UUID()",
        ["SCOPE_IDENTITY"] = _ => "LAST_INSERT_ID()",
        ["CHARINDEX"] = a => $"LOCATE({string.Join(", ", a)})",
        ["REPLICATE"] = a => $"REPEAT({a[0]}, {a[1]})",
        ["NCHAR"] = a => $"CHAR({a[0]} USING utf16)",
        ["IIF"] = a => $"IF({a[0]}, {a[1]}, {a[2]})",
        ["DB_NAME"] = a => a.Count == 0 ? "DATABASE()" : $"{H}.db_name({a[0]})",
        ["DB_ID"] = a => $"{H}.db_id({(a.Count == 0 ? "DATABASE()" : a[0])})",
        ["OBJECT_ID"] = a => $"{H}.object_id(DATABASE(), {a[0]}, {(a.Count > 1 ? a[1] : "NULL")})",
        ["SCHEMA_NAME"] = _ => "'dbo'",
        ["SERVERPROPERTY"] = a => $"{H}.serverproperty({a[0]})",
        ["SUSER_SNAME"] = _ => "CURRENT_USER()",
        ["SUSER_NAME"] = _ => "CURRENT_USER()",
        ["USER_NAME"] = _ => "CURRENT_USER()",
        ["HOST_NAME"] = _ => "@@hostname",
        ["COUNT"] = a => $"{H}.to_int(COUNT({string.Join(", ", a)}))",
        ["COUNT_BIG"] = a => $"COUNT({string.Join(", ", a)})",
        ["DATEADD"] = a => $"TIMESTAMPADD({DatePart(a[0])}, {a[1]}, {a[2]})",
        ["DATEDIFF"] = a => $"{H}.to_int(TIMESTAMPDIFF({DatePart(a[0])}, {a[1]}, {a[2]}))",
        ["DATEPART"] = a => $"{H}.to_int(EXTRACT({DatePart(a[0])} FROM {a[1]}))",
    };

    /// <summary>SQL Server catalog views as MariaDB derived tables of the current database.</summary>
    public static readonly Dictionary<string, string> CatalogViews = new(StringComparer.OrdinalIgnoreCase)
    {
        ["sys.databases"] = $"SELECT SCHEMA_NAME AS name, {H}.db_id(SCHEMA_NAME) AS database_id, 0 AS state, 'ONLINE' AS state_desc " +
            $"FROM information_schema.SCHEMATA WHERE SCHEMA_NAME NOT IN ('information_schema', 'performance_schema', 'mysql', 'sys', '{H}')",
        ["sys.sysdatabases"] = $"SELECT SCHEMA_NAME AS name, {H}.db_id(SCHEMA_NAME) AS dbid FROM information_schema.SCHEMATA " +
            $"WHERE SCHEMA_NAME NOT IN ('information_schema', 'performance_schema', 'mysql', 'sys', '{H}')",
        ["sys.tables"] = $"SELECT TABLE_NAME AS name, {H}.object_id(DATABASE(), TABLE_NAME, 'U') AS object_id, 1 AS schema_id, 'U' AS type, 'USER_TABLE' AS type_desc " +
            "FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE() AND TABLE_TYPE = 'BASE TABLE'",
        ["sys.views"] = $"SELECT TABLE_NAME AS name, {H}.object_id(DATABASE(), TABLE_NAME, 'V') AS object_id, 1 AS schema_id, 'V' AS type, 'VIEW' AS type_desc " +
            "FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE() AND TABLE_TYPE = 'VIEW'",
        ["sys.procedures"] = $"SELECT ROUTINE_NAME AS name, {H}.object_id(DATABASE(), ROUTINE_NAME, 'P') AS object_id, 1 AS schema_id, 'P' AS type, 'SQL_STORED_PROCEDURE' AS type_desc " +
            "FROM information_schema.ROUTINES WHERE ROUTINE_SCHEMA = DATABASE() AND ROUTINE_TYPE = 'PROCEDURE'",
        ["sys.objects"] = $"SELECT TABLE_NAME AS name, {H}.object_id(DATABASE(), TABLE_NAME, NULL) AS object_id, 1 AS schema_id, " +
            "IF(TABLE_TYPE = 'VIEW', 'V', 'U') AS type FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE() " +
            $"UNION ALL SELECT ROUTINE_NAME, {H}.object_id(DATABASE(), ROUTINE_NAME, NULL), 1, IF(ROUTINE_TYPE = 'PROCEDURE', 'P', 'FN') " +
            "FROM information_schema.ROUTINES WHERE ROUTINE_SCHEMA = DATABASE()",
        ["sys.columns"] = $"SELECT COLUMN_NAME AS name, {H}.object_id(DATABASE(), TABLE_NAME, NULL) AS object_id, {H}.to_int(ORDINAL_POSITION) AS column_id, " +
            "IF(IS_NULLABLE = 'YES', 1, 0) AS is_nullable, IF(EXTRA LIKE '%auto_increment%', 1, 0) AS is_identity FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE()",
        ["sys.indexes"] = $"SELECT DISTINCT INDEX_NAME AS name, {H}.object_id(DATABASE(), TABLE_NAME, NULL) AS object_id, IF(INDEX_NAME = 'PRIMARY', 1, 0) AS is_primary_key, " +
            "IF(NON_UNIQUE = 0, 1, 0) AS is_unique FROM information_schema.STATISTICS WHERE TABLE_SCHEMA = DATABASE()",
        ["sys.foreign_keys"] = $"SELECT CONSTRAINT_NAME AS name, {H}.object_id(DATABASE(), CONSTRAINT_NAME, NULL) AS object_id, {H}.object_id(DATABASE(), TABLE_NAME, NULL) AS parent_object_id, " +
            $"{H}.object_id(DATABASE(), REFERENCED_TABLE_NAME, NULL) AS referenced_object_id FROM information_schema.REFERENTIAL_CONSTRAINTS WHERE CONSTRAINT_SCHEMA = DATABASE()",
        ["information_schema.tables"] = "SELECT TABLE_SCHEMA AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, TABLE_NAME, " +
            "IF(TABLE_TYPE = 'VIEW', 'VIEW', 'BASE TABLE') AS TABLE_TYPE FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE()",
        ["information_schema.columns"] = "SELECT TABLE_SCHEMA AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, TABLE_NAME, COLUMN_NAME, ORDINAL_POSITION, " +
            "COLUMN_DEFAULT, IS_NULLABLE, DATA_TYPE, CHARACTER_MAXIMUM_LENGTH, NUMERIC_PRECISION, NUMERIC_SCALE " +
            "FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE()",
        ["information_schema.routines"] = "SELECT ROUTINE_SCHEMA AS ROUTINE_CATALOG, 'dbo' AS ROUTINE_SCHEMA, ROUTINE_NAME, ROUTINE_TYPE " +
            "FROM information_schema.ROUTINES WHERE ROUTINE_SCHEMA = DATABASE()",
        ["information_schema.views"] = "SELECT TABLE_SCHEMA AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, TABLE_NAME FROM information_schema.VIEWS WHERE TABLE_SCHEMA = DATABASE()",
    };

    /// <summary>@@ variables; @@ROWCOUNT is the row count of the previous statement, which the session knows.</summary>
    public static readonly Dictionary<string, Func<Rewriter, string>> SysVars = new(StringComparer.OrdinalIgnoreCase)
    {
        ["@@ROWCOUNT"] = r => r._rowCount.ToString(CultureInfo.InvariantCulture),
        ["@@IDENTITY"] = _ => "LAST_INSERT_ID()",
        ["@@VERSION"] = _ => "CONCAT('Microsoft SQL Server (stand-in on MariaDB ', VERSION(), ')')",
        ["@@TRANCOUNT"] = _ => "@@in_transaction",
        ["@@SPID"] = _ => "CONNECTION_ID()",
        ["@@ERROR"] = _ => "0",
        ["@@SERVERNAME"] = _ => "@@hostname",
    };

    static readonly HashSet<string> TableHints = new(StringComparer.OrdinalIgnoreCase)
    {
        "NOLOCK", "READUNCOMMITTED", "UPDLOCK", "ROWLOCK", "HOLDLOCK", "TABLOCK", "TABLOCKX", "READPAST", "XLOCK",
        "PAGLOCK", "NOWAIT", "SERIALIZABLE", "REPEATABLEREAD", "READCOMMITTED", "INDEX", "FORCESEEK", "NOEXPAND",
    };

    /// <summary>Words after a table name that are not an alias for it.</summary>
    static readonly HashSet<string> NotAlias = new(StringComparer.OrdinalIgnoreCase)
    {
        "WHERE", "JOIN", "INNER", "LEFT", "RIGHT", "FULL", "OUTER", "CROSS", "ON", "ORDER", "GROUP", "HAVING", "UNION",
        "EXCEPT", "INTERSECT", "SET", "VALUES", "SELECT", "WITH", "OPTION", "FOR", "ELSE", "END", "AND", "OR",
    };

    static readonly HashSet<string> Keywords = new(StringComparer.OrdinalIgnoreCase)
    {
        "SELECT", "FROM", "WHERE", "AND", "OR", "NOT", "ON", "AS", "CASE", "WHEN", "THEN", "ELSE", "END", "IS", "IN",
        "LIKE", "BETWEEN", "EXISTS", "JOIN", "INNER", "LEFT", "RIGHT", "OUTER", "CROSS", "GROUP", "ORDER", "BY",
        "HAVING", "UNION", "ALL", "DISTINCT", "TOP", "SET", "VALUES", "INTO", "INSERT", "UPDATE", "DELETE", "WITH",
        "OVER", "PARTITION", "ASC", "DESC", "ESCAPE", "IF", "RETURN", "PRINT", "EXEC", "EXECUTE",
    };

    /// <summary>T-SQL column types in CREATE/ALTER TABLE; the argument is the text in parentheses (or null).</summary>
    public static readonly Dictionary<string, Func<string, string>> ColumnTypes = new(StringComparer.OrdinalIgnoreCase)
    {
        ["int"] = _ => "INT", ["integer"] = _ => "INT", ["bigint"] = _ => "BIGINT", ["smallint"] = _ => "SMALLINT",
        ["tinyint"] = _ => "TINYINT UNSIGNED", ["bit"] = _ => "TINYINT(1)",
        ["decimal"] = a => $"DECIMAL({a ?? "18, 0"})", ["numeric"] = a => $"DECIMAL({a ?? "18, 0"})",
        ["money"] = _ => "DECIMAL(19, 4)", ["smallmoney"] = _ => "DECIMAL(10, 4)", ["float"] = _ => "DOUBLE", ["real"] = _ => "FLOAT",
        ["nvarchar"] = a => Max(a) ? "LONGTEXT" : $"VARCHAR({a ?? "1"})", ["varchar"] = a => Max(a) ? "LONGTEXT" : $"VARCHAR({a ?? "1"})",
        ["nchar"] = a => $"CHAR({a ?? "1"})", ["char"] = a => $"CHAR({a ?? "1"})",
        ["ntext"] = _ => "LONGTEXT", ["text"] = _ => "LONGTEXT", ["xml"] = _ => "LONGTEXT", ["sysname"] = _ => "VARCHAR(128)",
        ["varbinary"] = a => Max(a) ? "LONGBLOB" : $"VARBINARY({a ?? "1"})", ["binary"] = a => $"BINARY({a ?? "1"})", ["image"] = _ => "LONGBLOB",
        ["datetime"] = _ => "DATETIME(3)", ["smalldatetime"] = _ => "DATETIME", ["date"] = _ => "DATE",
        ["datetime2"] = a => $"DATETIME({Math.Min(6, int.Parse(a ?? "6"))})", ["datetimeoffset"] = a => $"DATETIME({Math.Min(6, int.Parse(a ?? "6"))})",
        ["time"] = a => $"TIME({Math.Min(6, int.Parse(a ?? "6"))})", ["uniqueidentifier"] = _ => "CHAR(36)",
    };

    static bool Max(string a) => a != null && a.Trim().Equals("max", StringComparison.OrdinalIgnoreCase);

    readonly Func<string, string> _var;
    readonly long _rowCount;
    bool _ddl;

    /// <param name="var">Gives the MariaDB text for a T-SQL variable or parameter (a literal or a user variable).</param>
    /// <param name="rowCount">@@ROWCOUNT: the row count of the statement before.</param>
    public Rewriter(Func<string, string> var, long rowCount) { _var = var; _rowCount = rowCount; }

    public string Rewrite(List<Tok> toks)
    {
        var t = toks.Where(x => x.Significant || x.Kind == TK.Space).ToList();
        var words = t.Where(x => x.Significant).Take(3).Select(x => x.Up).ToList();
        _ddl = words.Count > 1 && words[0] is "CREATE" or "ALTER" && (words[1] is "TABLE" or "INDEX" or "UNIQUE" or "CLUSTERED" or "NONCLUSTERED");
        if (_ddl) t = DefaultFor(t);
        return Render(t, 0, t.Count).Trim();
    }

    /// <summary>Statements that have no MariaDB counterpart and change nothing there.</summary>
    public static bool Ignored(List<Tok> toks)
    {
        var w = toks.Where(x => x.Significant).ToList();
        // These statements are accepted and do nothing: NOCHECK CONSTRAINT leaves MariaDB still
        // enforcing the constraint, ALTER DATABASE ... SET changes no option, and extended
        // properties are not stored, where SQL Server would apply each of them.
        if (w.Count > 3 && w[0].Up == "ALTER" && w[1].Up == "TABLE" && w.Any(x => x.IsWord("CHECK") || x.IsWord("NOCHECK")) && w.Any(x => x.IsWord("CONSTRAINT"))
            && !w.Any(x => x.IsWord("ADD"))) return true;                                  // ALTER TABLE t [NO]CHECK CONSTRAINT x
        if (w.Count > 3 && w[0].Up == "ALTER" && w[1].Up == "DATABASE" && w.Any(x => x.IsWord("SET"))) return true; // database options
        string proc = w.Count > 1 && w[0].Up is "EXEC" or "EXECUTE" ? w.Where(x => x.IsName).Skip(1).LastOrDefault()?.Name ?? "" : "";
        return proc.Equals("sp_addextendedproperty", StringComparison.OrdinalIgnoreCase) || proc.Equals("sp_updateextendedproperty", StringComparison.OrdinalIgnoreCase);
    }

    /// <summary>ALTER TABLE t ADD CONSTRAINT c DEFAULT (x) FOR col -> ALTER TABLE t ALTER COLUMN col SET DEFAULT (x).</summary>
    static List<Tok> DefaultFor(List<Tok> t)
    {
        int add = t.FindIndex(x => x.IsWord("ADD"));
        int def = t.FindIndex(x => x.IsWord("DEFAULT"));
        int fr = t.FindLastIndex(x => x.IsWord("FOR"));
        if (add < 0 || def < add || fr < def || t.FindIndex(add, def - add, x => x.IsWord("CONSTRAINT")) < 0) return t;
        int col = Next(t, fr + 1, t.Count);
        if (col >= t.Count) return t;
        var r = t.Take(add).ToList();
        r.Add(new Tok { Kind = TK.Word, Text = "ALTER COLUMN " });
        r.Add(t[col]);
        r.Add(new Tok { Kind = TK.Word, Text = " SET DEFAULT" });
        r.AddRange(t.Skip(def + 1).Take(fr - def - 1));
        return r;
    }

    public static string Quote(string name) => "`" + name.Replace("`", "``") + "`";
    public static string Literal(string s) => "'" + s.Replace("'", "''") + "'";

    static int Next(List<Tok> t, int i, int e)
    {
        while (i < e && t[i].Kind == TK.Space) i++;
        return i;
    }

    static Tok Prev(List<Tok> t, int i, int s0)
    {
        for (int k = i - 1; k >= s0; k--) if (t[k].Kind != TK.Space) return t[k];
        return null;
    }

    static int Match(List<Tok> t, int i, int e)
    {
        int d = 0;
        for (int k = i; k < e; k++)
        {
            if (t[k].Kind == TK.LParen) d++;
            else if (t[k].Kind == TK.RParen && --d == 0) return k;
        }
        throw new SqlError(102, "Incorrect syntax near '('.");
    }

    /// <summary>Splits [s, e) at commas of paren depth 0.</summary>
    static List<(int s, int e)> SplitArgs(List<Tok> t, int s, int e)
    {
        var r = new List<(int, int)>();
        int d = 0, st = s;
        for (int k = s; k < e; k++)
        {
            if (t[k].Kind == TK.LParen) d++;
            else if (t[k].Kind == TK.RParen) d--;
            else if (t[k].Kind == TK.Comma && d == 0) { r.Add((st, k)); st = k + 1; }
        }
        if (st < e && Next(t, st, e) < e) r.Add((st, e));
        return r;
    }

    string Render(List<Tok> t, int s, int e)
    {
        var sb = new StringBuilder();
        string limit = null;
        for (int i = s; i < e; i++)
        {
            var k = t[i];
            if (k.Kind is TK.Word or TK.Ident or TK.Str or TK.NStr or TK.Num or TK.Var or TK.SysVar or TK.LParen && TryConcat(t, i, e, out var cc, out var ce))
            {
                sb.Append(cc); i = ce - 1; continue;
            }
            switch (k.Kind)
            {
                case TK.Space: sb.Append(k.Text); break;
                case TK.LParen:
                    {
                        int j = Match(t, i, e);
                        sb.Append('(').Append(Render(t, i + 1, j)).Append(')');
                        i = j; break;
                    }
                case TK.Str: case TK.NStr: sb.Append(Literal(k.Value)); break;
                case TK.Num: sb.Append(k.Text.Length == 2 && k.Text[0] == '0' && k.Text.Length == 2 && char.ToLower(k.Text[1]) == 'x' ? "X''" : k.Text); break;
                case TK.Var: sb.Append(_var(k.Text)); break;
                case TK.SysVar: sb.Append(SysVars.TryGetValue(k.Text, out var sv) ? sv(this) : k.Text); break;
                case TK.Op: sb.Append(k.Text == "!<" ? ">=" : k.Text == "!>" ? "<=" : k.Text); break;
                case TK.Word: case TK.Ident:
                    i = Name(t, i, e, sb, ref limit);
                    break;
                default: sb.Append(k.Text); break;
            }
        }
        if (limit != null) sb.Append(" LIMIT ").Append(limit);
        return sb.ToString();
    }

    /// <summary>Parses one operand of a + chain and returns its end, or -1.</summary>
    static int Operand(List<Tok> t, int i, int e)
    {
        i = Next(t, i, e);
        if (i >= e) return -1;
        var k = t[i];
        if (k.Kind is TK.Str or TK.NStr or TK.Num or TK.Var or TK.SysVar) return i + 1;
        if (k.Kind == TK.LParen) return Match(t, i, e) + 1;
        if (k.Kind == TK.Word && Keywords.Contains(k.Text)) return -1;
        if (!k.IsName) return -1;
        int j = i + 1;
        while (j + 1 < e && t[j].Kind == TK.Dot && (t[j + 1].IsName)) j += 2;
        int n = Next(t, j, e);
        if (n < e && t[n].Kind == TK.LParen) j = Match(t, n, e) + 1;
        return j;
    }

    /// <summary>T-SQL joins strings with +; where a chain of + has a string literal operand it becomes CONCAT().</summary>
    bool TryConcat(List<Tok> t, int i, int e, out string text, out int end)
    {
        text = null; end = i;
        var ops = new List<(int s, int e)>();
        int a = Operand(t, i, e);
        if (a < 0) return false;
        ops.Add((i, a));
        while (true)
        {
            int p = Next(t, a, e);
            if (p >= e || t[p].Kind != TK.Op || t[p].Text != "+") break;
            int b = Operand(t, p + 1, e);
            if (b < 0) break;
            ops.Add((p + 1, b)); a = b;
        }
        if (ops.Count < 2 || !ops.Any(o => t[Next(t, o.s, o.e)].Kind is TK.Str or TK.NStr)) return false;
        text = "CONCAT(" + string.Join(", ", ops.Select(o => Render(t, o.s, o.e).Trim())) + ")";
        end = a;
        return true;
    }

    /// <summary>A word or a dotted name at i: schema prefixes, catalog views, functions, TOP, OFFSET/FETCH, hints.</summary>
    int Name(List<Tok> t, int i, int e, StringBuilder sb, ref string limit)
    {
        // the dotted chain a.b.c (db..t has an empty part)
        var parts = new List<Tok> { t[i] };
        int j = i;
        while (j + 1 < e && t[j + 1].Kind == TK.Dot)
        {
            if (j + 2 < e && t[j + 2].IsName) { parts.Add(t[j + 2]); j += 2; }
            else if (j + 2 < e && t[j + 2].Kind == TK.Dot) { parts.Add(null); j += 1; }
            else if (j + 2 < e && t[j + 2].Kind == TK.Op && t[j + 2].Text == "*") { parts.Add(t[j + 2]); j += 2; break; }
            else break;
        }
        if (parts.Count > 1)
        {
            var kept = parts.Where((p, x) => p != null && (x == parts.Count - 1 || !p.Name.Equals("dbo", StringComparison.OrdinalIgnoreCase))).ToList();
            if (kept.Count >= 2)
            {
                string view = kept[^2].Name + "." + kept[^1].Name;
                if (kept[^1].Name.Equals("sysdatabases", StringComparison.OrdinalIgnoreCase)) view = "sys.sysdatabases";
                if (CatalogViews.TryGetValue(view, out var sub))
                {
                    sb.Append('(').Append(sub).Append(')');
                    int n = Next(t, j + 1, e);
                    bool aliased = n < e && (t[n].Kind == TK.Ident || (t[n].Kind == TK.Word && !NotAlias.Contains(t[n].Text)));
                    if (!aliased) sb.Append(" AS ").Append(Quote(kept[^1].Name));
                    return j;
                }
            }
            else if (kept.Count == 1 && kept[0].Name.Equals("sysdatabases", StringComparison.OrdinalIgnoreCase))
            {
                sb.Append('(').Append(CatalogViews["sys.sysdatabases"]).Append(") AS sysdatabases");
                return j;
            }
            sb.Append(string.Join(".", kept.Select(p => p.Kind == TK.Ident ? Quote(p.Name) : p.Text)));
            return j;
        }

        var k = t[i];
        int nx = Next(t, i + 1, e);
        bool call = nx < e && t[nx].Kind == TK.LParen;
        if (_ddl)
        {
            int r = Ddl(t, i, e, nx, call, sb);
            if (r >= 0) return r;
        }
        if (k.Kind == TK.Ident) { sb.Append(Quote(k.Value)); return i; }
        string up = k.Up;

        if (call && up is "CAST" or "TRY_CAST" or "CONVERT" or "TRY_CONVERT")
        {
            int close = Match(t, nx, e);
            if (up.EndsWith("CAST"))
            {
                int asAt = -1, d = 0;
                for (int x = nx + 1; x < close; x++)
                {
                    if (t[x].Kind == TK.LParen) d++; else if (t[x].Kind == TK.RParen) d--;
                    else if (d == 0 && t[x].IsWord("AS")) asAt = x;
                }
                if (asAt < 0) throw new SqlError(102, "Incorrect syntax near 'CAST'.");
                sb.Append(MapType(Render(t, nx + 1, asAt).Trim(), t.GetRange(asAt + 1, close - asAt - 1)));
            }
            else
            {
                var args = SplitArgs(t, nx + 1, close);
                sb.Append(MapType(Render(t, args[1].s, args[1].e).Trim(), t.GetRange(args[0].s, args[0].e - args[0].s)));
            }
            return close;
        }
        if (call && Functions.TryGetValue(k.Text, out var fn))
        {
            int close = Match(t, nx, e);
            var args = SplitArgs(t, nx + 1, close).Select(a => Render(t, a.s, a.e).Trim()).ToList();
            sb.Append(fn(args));
            return close;
        }
        if (up is "SELECT" or "UPDATE" or "DELETE")
        {
            sb.Append(k.Text);
            int p = Next(t, i + 1, e), done = i;
            if (up == "SELECT" && p < e && (t[p].IsWord("DISTINCT") || t[p].IsWord("ALL"))) { sb.Append(' ').Append(t[p].Text); done = p; p = Next(t, p + 1, e); }
            if (p < e && t[p].IsWord("TOP"))
            {
                int q = Next(t, p + 1, e);
                if (q < e && t[q].Kind == TK.LParen) { int c = Match(t, q, e); limit = Render(t, q + 1, c).Trim(); q = c + 1; }
                else { limit = Render(t, q, q + 1).Trim(); q++; }
                int r = Next(t, q, e);
                // PERCENT and WITH TIES are skipped, so TOP (10) PERCENT becomes LIMIT 10, giving
                // ten rows rather than ten percent, and WITH TIES returns no extra tied rows,
                // unlike SQL Server.
                if (r < e && t[r].IsWord("PERCENT")) q = r + 1;
                r = Next(t, q, e);
                if (r < e && t[r].IsWord("WITH") && Next(t, r + 1, e) < e && t[Next(t, r + 1, e)].IsWord("TIES")) q = Next(t, r + 1, e) + 1;
                done = q - 1;
                p = Next(t, q, e);
            }
            if (up == "DELETE" && p < e && !t[p].IsWord("FROM"))
            {
                // DELETE [dbo].[T] WHERE ... needs FROM in MariaDB; DELETE a FROM T AS a ... already has one
                int q = p;
                while (q < e && (t[q].IsName || t[q].Kind == TK.Dot)) q++;
                q = Next(t, q, e);
                if (!(q < e && t[q].IsWord("FROM"))) sb.Append(" FROM");
            }
            return done;
        }
        if (up == "CASE")
        {
            // CASE whose every result is CAST(... AS bit|int|...) keeps that type: MariaDB would widen it
            int end = CaseEnd(t, i, e);
            string type = CaseType(t, i, end);
            sb.Append(type != null ? $"{H}.to_{type}(" : "").Append(k.Text).Append(Render(t, i + 1, end + 1)).Append(type != null ? ")" : "");
            return end;
        }
        if (up == "ROW_NUMBER" && call && Prev(t, i, s0: 0)?.IsWord("BY") == true)
        {
            // EF's paging: ORDER BY row_number() OVER (ORDER BY x) OFFSET ... is ORDER BY x
            int close = Match(t, nx, e), over = Next(t, close + 1, e);
            if (over < e && t[over].IsWord("OVER"))
            {
                int lp = Next(t, over + 1, e), rp = Match(t, lp, e);
                int ob = Next(t, lp + 1, rp), by = Next(t, ob + 1, rp);
                if (t[ob].IsWord("ORDER") && t[by].IsWord("BY")) { sb.Append(Render(t, by + 1, rp).Trim()); return rp; }
            }
        }
        if (up == "OFFSET")
        {
            // OFFSET a ROWS [FETCH FIRST|NEXT b ROWS ONLY] -> LIMIT b OFFSET a
            int p = Next(t, i + 1, e);
            int pe = t[p].Kind == TK.LParen ? Match(t, p, e) + 1 : p + 1;
            string off = Render(t, p, pe).Trim();
            int q = Next(t, pe, e);
            if (q < e && (t[q].IsWord("ROWS") || t[q].IsWord("ROW"))) q = Next(t, q + 1, e);
            string cnt = "18446744073709551615";
            if (q < e && t[q].IsWord("FETCH"))
            {
                int f = Next(t, Next(t, q + 1, e) + 1, e);
                int fe = t[f].Kind == TK.LParen ? Match(t, f, e) + 1 : f + 1;
                cnt = Render(t, f, fe).Trim();
                q = Next(t, fe, e);
                if (q < e && (t[q].IsWord("ROWS") || t[q].IsWord("ROW"))) q = Next(t, q + 1, e);
                if (q < e && t[q].IsWord("ONLY")) q++;
            }
            sb.Append("LIMIT ").Append(cnt).Append(" OFFSET ").Append(off);
            return q - 1;
        }
        // Table hints such as NOLOCK are removed entirely, so the read uses MariaDB's own
        // isolation and locking; in SQL Server, NOLOCK reads uncommitted rows and UPDLOCK takes
        // update locks.
        if (up == "WITH" && call && t[Next(t, nx + 1, e)].Kind == TK.Word && TableHints.Contains(t[Next(t, nx + 1, e)].Text))
            return Match(t, nx, e);
        // OPTION (...) query hints are dropped without effect on the MariaDB plan, where SQL
        // Server would apply them, for example RECOMPILE or MAXDOP.
        if (up == "OPTION" && call) return Match(t, nx, e);
        if (up == "COLLATE" && nx < e && t[nx].Kind == TK.Word)
        {
            // Only a case-sensitive collation name (containing _CS_) is kept, as utf8mb4_bin; any
            // other COLLATE clause is dropped, so the comparison uses the column's own MariaDB
            // collation instead of the named one.
            if (t[nx].Text.Contains("_CS_", StringComparison.OrdinalIgnoreCase)) sb.Append("COLLATE utf8mb4_bin");
            return nx;
        }
        sb.Append(k.Text);
        return i;
    }

    /// <summary>CREATE/ALTER TABLE and CREATE INDEX: column types, IDENTITY, and the storage clauses
    /// MariaDB has no use for. Returns the last token used, or -1 when the token is not one of these.</summary>
    int Ddl(List<Tok> t, int i, int e, int nx, bool call, StringBuilder sb)
    {
        var k = t[i];
        var prev = Prev(t, i, 0);
        if (prev != null && prev.IsName && !prev.IsWord("TABLE") && !prev.IsWord("ON") && ColumnTypes.TryGetValue(k.Name, out var map))
        {
            string arg = null; int end = i;
            if (call) { int c = Match(t, nx, e); arg = Lexer.Text(t.Skip(nx + 1).Take(c - nx - 1)); end = c; }
            sb.Append(map(arg));
            return end;
        }
        if (k.Kind != TK.Word) return -1;
        switch (k.Up)
        {
            // The seed and increment are discarded, so IDENTITY(100, 10) numbers rows from
            // MariaDB's AUTO_INCREMENT start and step, not 100, 110, 120 as SQL Server would.
            case "IDENTITY": sb.Append("AUTO_INCREMENT"); return call ? Match(t, nx, e) : i;
            case "CLUSTERED": case "NONCLUSTERED": return i;
            case "WITH":
                if (call) return Match(t, nx, e);                                         // index options
                if (nx < e && (t[nx].IsWord("CHECK") || t[nx].IsWord("NOCHECK"))) return nx;
                return -1;
            case "TEXTIMAGE_ON": return nx;
            case "ON":
                if (nx < e && t[nx].IsName && t[nx].Name.Equals("PRIMARY", StringComparison.OrdinalIgnoreCase)) return nx;
                return -1;
            case "CONSTRAINT":
                {
                    int after = nx < e ? Next(t, nx + 1, e) : e;
                    // The constraint name is skipped and only DEFAULT is kept, so MariaDB holds an
                    // unnamed column default where SQL Server would keep a named default
                    // constraint.
                    if (after < e && t[after].IsWord("DEFAULT")) return nx;                    // a named default: MariaDB takes no name
                    return -1;
                }
            case "ALTER":
                if (i > 0 && nx < e && t[nx].IsWord("COLUMN")) { sb.Append("MODIFY"); return i; }
                return -1;
            default: return -1;
        }
    }

    static int CaseEnd(List<Tok> t, int i, int e)
    {
        int d = 0, pd = 0;
        for (int k = i; k < e; k++)
        {
            if (t[k].Kind == TK.LParen) pd++;
            else if (t[k].Kind == TK.RParen) pd--;
            else if (pd == 0 && t[k].IsWord("CASE")) d++;
            else if (pd == 0 && t[k].IsWord("END") && --d == 0) return k;
        }
        throw new SqlError(102, "Incorrect syntax near 'CASE'.");
    }

    /// <summary>The common integer/bit type of the THEN/ELSE results of CASE [i, end], if all are CASTs to one.</summary>
    static string CaseType(List<Tok> t, int i, int end)
    {
        string found = null;
        int pd = 0, cd = 0;
        for (int k = i + 1; k < end; k++)
        {
            if (t[k].Kind == TK.LParen) { pd++; continue; }
            if (t[k].Kind == TK.RParen) { pd--; continue; }
            if (pd != 0) continue;
            if (t[k].IsWord("CASE")) { cd++; continue; }
            if (t[k].IsWord("END")) { cd--; continue; }
            if (cd != 0 || !(t[k].IsWord("THEN") || t[k].IsWord("ELSE"))) continue;
            int a = Next(t, k + 1, end);
            if (a >= end || !t[a].IsWord("CAST") || Next(t, a + 1, end) >= end || t[Next(t, a + 1, end)].Kind != TK.LParen) return null;
            int close = Match(t, Next(t, a + 1, end), end + 1);
            int b = close - 1;
            while (b > a && t[b].Kind == TK.Space) b--;
            string ty = t[b].Kind == TK.Word ? t[b].Text.ToLowerInvariant() : null;
            if (ty is not ("bit" or "int" or "smallint" or "tinyint" or "bigint")) return null;
            if (found != null && found != ty) return null;
            found = ty;
        }
        return found;
    }

    /// <summary>CAST(expr AS type) for a T-SQL type. Integer and bit types go through helper
    /// functions so that the result column has the type SQL Server gives (COUNT is int, not bigint).</summary>
    public static string MapType(string expr, List<Tok> type)
    {
        var words = type.Where(x => x.Significant).ToList();
        string name = words.Count > 0 ? words[0].Name.ToLowerInvariant() : "";
        var args = words.Skip(1).Where(x => x.Kind is TK.Num or TK.Word).Select(x => x.Text.ToLowerInvariant()).ToList();
        string a0 = args.Count > 0 ? args[0] : null;
        switch (name)
        {
            case "int": case "integer": return $"{H}.to_int({expr})";
            case "bigint": return $"{H}.to_bigint({expr})";
            case "smallint": return $"{H}.to_smallint({expr})";
            case "tinyint": return $"{H}.to_tinyint({expr})";
            case "bit": return $"{H}.to_bit({expr})";
            case "decimal": case "numeric": return $"CAST({expr} AS DECIMAL({a0 ?? "18"}, {(args.Count > 1 ? args[1] : "0")}))";
            case "money": case "smallmoney": return $"CAST({expr} AS DECIMAL(19, 4))";
            case "float": return $"CAST({expr} AS DOUBLE)";
            case "real": return $"CAST({expr} AS FLOAT)";
            case "nvarchar": case "varchar": case "nchar": case "char": case "sysname": case "ntext": case "text": case "xml":
                return a0 == null ? $"CAST({expr} AS CHAR({(name is "sysname" ? 128 : name is "ntext" or "text" or "xml" ? 1073741823 : 30)}))"
                    : a0 == "max" ? $"CAST({expr} AS CHAR)" : $"CAST({expr} AS CHAR({a0}))";
            // Any length is ignored, so CAST(x AS varbinary(4)) keeps every byte of x, where SQL
            // Server truncates to 4 bytes.
            case "varbinary": case "binary": case "image": return $"CAST({expr} AS BINARY)";
            case "datetime": case "smalldatetime": return $"CAST({expr} AS DATETIME(3))";
            // The precision is capped at 6, so datetime2(7) becomes DATETIME(6), and
            // datetimeoffset loses its time-zone offset; SQL Server keeps 7 digits and the offset.
            case "datetime2": case "datetimeoffset": return $"CAST({expr} AS DATETIME({Math.Min(6, int.Parse(a0 ?? "6"))}))";
            case "date": return $"CAST({expr} AS DATE)";
            case "time": return $"CAST({expr} AS TIME({Math.Min(6, int.Parse(a0 ?? "6"))}))";
            case "uniqueidentifier": return $"CAST({expr} AS CHAR(36))";
            default: return $"CAST({expr} AS {Lexer.Text(type)})";
        }
    }

    /// <summary>
    /// DATEPART, DATEADD and DATEDIFF map dayofyear onto DAY, which gives the day of the month, and
    /// millisecond onto MICROSECOND, so DATEPART(ms, x) returns microseconds and DATEADD(ms, 5, x)
    /// adds 5 microseconds. DATEDIFF's TIMESTAMPDIFF counts whole intervals, so DATEDIFF(year,
    /// '2020-12-31', '2021-01-01') gives 0 here where SQL Server counts the boundary and gives 1.
    /// </summary>
    static string DatePart(string p) => p.Trim('`', '\'').ToLowerInvariant() switch
    {
        "year" or "yy" or "yyyy" => "YEAR",
        "quarter" or "qq" or "q" => "QUARTER",
        "month" or "mm" or "m" => "MONTH",
        "dayofyear" or "dy" or "y" or "day" or "dd" or "d" => "DAY",
        "week" or "wk" or "ww" => "WEEK",
        "hour" or "hh" => "HOUR",
        "minute" or "mi" or "n" => "MINUTE",
        "second" or "ss" or "s" => "SECOND",
        "millisecond" or "ms" or "microsecond" or "mcs" => "MICROSECOND",
        var x => x.ToUpperInvariant(),
    };
}
