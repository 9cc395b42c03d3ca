// SQL Server stand-in: BACKUP DATABASE [x] TO DISK = N'file' writes a mariadb-dump of x to the
// file; PathMap turns the Windows or UNC path into the local path the way Mono's MONO_IOMAP=all
// does (backslashes to slashes, drive letter dropped, names matched without regard to case).
using System.Diagnostics;
using System.Globalization;

namespace SqlServerStandIn;

static class Backup
{
    public static void Run(Session s, TokenWriter w, List<Tok> toks, string tsql)
    {
        // BACKUP DATABASE name TO DISK = 'file' [WITH ...]
        if (toks.Count < 7 || !toks[1].IsWord("DATABASE") || !toks[3].IsWord("TO") || !toks[4].IsWord("DISK"))
        {
            Log.Failed(s.Id, s.Catalog, tsql, null, "unsupported BACKUP form");
            throw new SqlError(3013, "BACKUP DATABASE is terminating abnormally. Only BACKUP DATABASE name TO DISK = 'file' is supported.");
        }
        string db = toks[2].Kind == TK.Var ? Value(s, toks[2]) : toks[2].Name;
        string disk = toks[6].Kind == TK.Var ? Value(s, toks[6]) : toks[6].Value ?? toks[6].Text;
        s.RequireDatabase(db);
        string path = PathMap.ToLocal(disk, true);
        var sw = Stopwatch.StartNew();
        var (code, err) = Tool.Run("mariadb-dump", new[] { $"--socket={s.Opt.MariaDbSocket}", "-uroot", "--single-transaction", "--routines", "--triggers", $"--result-file={path}", db });
        if (code != 0)
        {
            Log.Failed(s.Id, s.Catalog, tsql, null, err);
            throw new SqlError(3201, $"Cannot open backup device '{disk}'. Operating system error: {err.Trim()}");
        }
        long bytes = new FileInfo(path).Length;
        w.Message(false, 3014, string.Format(CultureInfo.InvariantCulture,
            "BACKUP DATABASE successfully processed {0} bytes in {1:0.000} seconds ({2}).", bytes, sw.Elapsed.TotalSeconds, path), 0, s.Opt.ServerName);
        w.Done(0xFD, TokenWriter.DoneMore, 0, 0);
        Log.Info(s.Id, $"backup of {db} written to {path}");
    }

    static string Value(Session s, Tok t) => s.InputValue(t.Text) ?? throw new SqlError(137, $"Must declare the scalar variable \"{t.Text}\".");
}

static class PathMap
{
    /// <summary>\\server\SHARE\f -> /server/SHARE/f, C:\x\y -> /x/y; each existing part is found
    /// without regard to case. forCreate: the last part may not exist yet.</summary>
    public static string ToLocal(string p, bool forCreate)
    {
        p = p.Replace('\\', '/');
        if (p.Length >= 2 && char.IsLetter(p[0]) && p[1] == ':') p = p[2..];
        if (!p.StartsWith('/')) p = "/" + p;
        var parts = p.Split('/', StringSplitOptions.RemoveEmptyEntries);
        string cur = "/";
        for (int i = 0; i < parts.Length; i++)
        {
            string next = Path.Combine(cur, parts[i]);
            if (!File.Exists(next) && !Directory.Exists(next) && Directory.Exists(cur))
            {
                var hit = Directory.EnumerateFileSystemEntries(cur)
                    .FirstOrDefault(e => string.Equals(Path.GetFileName(e), parts[i], StringComparison.OrdinalIgnoreCase));
                if (hit != null) next = hit;
            }
            cur = next;
        }
        return cur;
    }
}
