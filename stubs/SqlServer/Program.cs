// SQL Server stand-in (stands in for SQL Server Express, instance SQLEXPRESS): listens for TDS on
// 127.0.0.1:1433, answers SQL Server Browser (SSRP) requests on UDP 127.0.0.1:1434 so that
// "localhost\SQLEXPRESS" finds that port, and hands every statement on to MariaDB. env.sh builds
// and starts it. Options: --port, --ssrp-port, --instance, --socket (MariaDB), --log-dir.
using System.Net;
using System.Net.Sockets;
using System.Text;

namespace SqlServerStandIn;

sealed class Options
{
    public int Port = 1433, SsrpPort = 1434;
    public string Instance = "SQLEXPRESS";
    public string MariaDbSocket = Environment.GetEnvironmentVariable("SSPR_MARIADB_SOCK") ?? "/tmp/sspr-mariadb.sock";
    public string LogDir = Environment.GetEnvironmentVariable("SSPR_WORK") ?? ".";
    public string ServerName => Environment.MachineName + "\\" + Instance;
}

static class Program
{
    static int Main(string[] args)
    {
        var o = new Options();
        for (int i = 0; i + 1 < args.Length; i += 2)
        {
            switch (args[i])
            {
                case "--port": o.Port = int.Parse(args[i + 1]); break;
                case "--ssrp-port": o.SsrpPort = int.Parse(args[i + 1]); break;
                case "--instance": o.Instance = args[i + 1]; break;
                case "--socket": o.MariaDbSocket = args[i + 1]; break;
                case "--log-dir": o.LogDir = args[i + 1]; break;
                default: Console.Error.WriteLine($"unknown option {args[i]}"); return 2;
            }
        }
        Log.Init(o.LogDir);
        Helpers.Install($"Server={o.MariaDbSocket};Protocol=Unix;User ID=root;Pooling=false", o.Instance);

        var tcp = new TcpListener(IPAddress.Loopback, o.Port);
        tcp.Start();
        new Thread(() => Ssrp(o)) { IsBackground = true }.Start();
        Log.Info(0, $"listening on 127.0.0.1:{o.Port} (TDS) and 127.0.0.1:{o.SsrpPort} (SSRP, instance {o.Instance}); MariaDB at {o.MariaDbSocket}");
        while (true)
        {
            var s = tcp.AcceptSocket();
            s.NoDelay = true;
            new Thread(() => new Session(s, o).Run()) { IsBackground = true }.Start();
        }
    }

    /// <summary>SQL Server Browser: CLNT_UCAST_INST (0x04 + instance name) and CLNT_BCAST_EX /
    /// CLNT_UCAST_EX (0x02 / 0x03) get SVR_RESP (0x05) naming the instance and its TCP port.</summary>
    static void Ssrp(Options o)
    {
        try
        {
            using var u = new UdpClient(new IPEndPoint(IPAddress.Loopback, o.SsrpPort));
            while (true)
            {
                var from = new IPEndPoint(IPAddress.Any, 0);
                var d = u.Receive(ref from);
                if (d.Length == 0) continue;
                if (d[0] == 0x04)
                {
                    string inst = Encoding.ASCII.GetString(d, 1, d.Length - 1).TrimEnd('\0');
                    if (!inst.Equals(o.Instance, StringComparison.OrdinalIgnoreCase)) continue;
                }
                else if (d[0] != 0x02 && d[0] != 0x03) continue;
                var body = Encoding.ASCII.GetBytes($"ServerName;{Environment.MachineName};InstanceName;{o.Instance};IsClustered;No;Version;15.0.4000.0;tcp;{o.Port};;");
                var resp = new byte[body.Length + 3];
                resp[0] = 0x05; resp[1] = (byte)body.Length; resp[2] = (byte)(body.Length >> 8);
                body.CopyTo(resp, 3);
                u.Send(resp, resp.Length, from);
            }
        }
        catch (Exception e) { Log.Info(0, "SSRP listener stopped: " + e.Message); }
    }
}

/// <summary>sqlserver.log (stdout): connections and each statement with its MariaDB form;
/// sqlserver-failed.log: statements that failed or were ignored, to find missing rewrite rules.</summary>
static class Log
{
    static readonly object Lock = new();
    static string _failed;

    public static void Init(string dir)
    {
        Directory.CreateDirectory(dir);
        _failed = Path.Combine(dir, "sqlserver-failed.log");
    }

    static string Now => DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff");

    public static void Info(int conn, string msg)
    {
        lock (Lock) Console.WriteLine($"{Now} [{conn}] {msg}");
    }

    public static void Statement(int conn, string tsql, string sql)
    {
        lock (Lock) Console.WriteLine($"{Now} [{conn}] T-SQL: {Cut(tsql)}\n{Now} [{conn}]   ->   {Cut(sql)}");
    }

    public static void Failed(int conn, string catalog, string tsql, string sql, string error)
    {
        lock (Lock)
        {
            Console.WriteLine($"{Now} [{conn}] FAILED: {error}");
            File.AppendAllText(_failed, $"{Now} [{conn}] catalog={catalog}\n  T-SQL:   {tsql}\n  MariaDB: {sql}\n  error:   {error}\n");
        }
    }

    static string Cut(string s) => s == null ? "" : s.Length > 4000 ? s[..4000] + " ..." : s;
}
