// stand-in for SQL Server for COVES.
//
// SQL Server can't be had where COVES is built and tested, so this small program takes its place: it
// listens on 127.0.0.1:$COVES_SQL_PORT, speaks TDS 7.x to System.Data.SqlClient (Mono's, without TLS:
// Encrypt=False), parses every T-SQL batch with Microsoft.SqlServer.TransactSql.ScriptDom and carries
// it out on PostgreSQL (database $COVES_DB on 127.0.0.1:$COVES_PG_PORT) through Npgsql:
//   Tds.cs         packets, pre-login, login, SQL batches, RPC (sp_executesql, procedures), transactions,
//                  attention, and the answer's tokens (COLMETADATA/ROW/DONE/ERROR/RETURNSTATUS...);
//   Session.cs     runs a batch statement by statement: variables, IF/WHILE, cursors, EXEC, stored
//                  procedures (kept as text in tsql.procedures and interpreted), transactions, DDL;
//   Translator.cs  T-SQL expressions, queries and data changes written out as PostgreSQL SQL;
//   Runtime.sql    the PostgreSQL side: T-SQL built-ins (CONVERT styles, DATEADD, STR...), sysobjects,
//                  sysdatabases, a case-insensitive collation, the catalog of original names.
// Every answer comes from PostgreSQL. When the database has no tables at start, the T-SQL files of db/
// ($COVES_DB_DIR) run in name order, as a setup script would; their errors are logged with file and line
// ("db-load:" lines). COVES_DB_RELOAD=1 empties the database first; COVES_SQL_TRACE=1 logs every statement.
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using Microsoft.SqlServer.TransactSql.ScriptDom;
using Npgsql;

namespace Coves.SqlStandIn;

public static class Program
{
    public static string SqlUser = "", SqlPassword = "", DefaultDatabase = "";
    static string pgHost = "127.0.0.1", pgPort = "55432", pgUser = "postgres";
    static readonly HashSet<string> runtimeReady = new(StringComparer.OrdinalIgnoreCase);
    static readonly object logLock = new();

    static string Env(string name, string def) => Environment.GetEnvironmentVariable(name) is { Length: > 0 } v ? v : def;

    public static void Log(string msg)
    {
        lock (logLock) Console.WriteLine($"{DateTime.Now:HH:mm:ss.fff} {msg}");
    }

    public static NpgsqlConnection OpenPg(string database)
    {
        EnsureRuntime(database);
        return Open(database);
    }

    static NpgsqlConnection Open(string database)
    {
        var cs = new NpgsqlConnectionStringBuilder
        {
            Host = pgHost, Port = int.Parse(pgPort), Username = pgUser, Database = database,
            SearchPath = "public,tsql", Pooling = false, CommandTimeout = 0, IncludeErrorDetail = true,
            ApplicationName = "coves-sqlserver-standin"
        };
        var c = new NpgsqlConnection(cs.ConnectionString);
        c.Open();
        return c;
    }

    static void EnsureRuntime(string database)
    {
        lock (runtimeReady)
        {
            if (runtimeReady.Contains(database)) return;
            using var c = Open(database);
            using var s = Assembly.GetExecutingAssembly().GetManifestResourceStream("Runtime.sql")!;
            var sql = new StreamReader(s).ReadToEnd();
            using (var lk = new NpgsqlCommand("SELECT pg_advisory_lock(7243)", c)) lk.ExecuteNonQuery();
            using (var cmd = new NpgsqlCommand(sql, c)) cmd.ExecuteNonQuery();
            using (var ul = new NpgsqlCommand("SELECT pg_advisory_unlock(7243)", c)) ul.ExecuteNonQuery();
            runtimeReady.Add(database);
        }
    }

    public static int Main(string[] args)
    {
        int port = int.Parse(Env("COVES_SQL_PORT", "14330"));
        pgPort = Env("COVES_PG_PORT", "55432");
        pgHost = Env("COVES_PG_HOST", "127.0.0.1");
        pgUser = Env("COVES_PG_USER", "postgres");
        DefaultDatabase = Env("COVES_DB", "radec_coves");
        SqlUser = Env("COVES_SQL_USER", "coves");
        SqlPassword = Env("COVES_SQL_PASSWORD", "coves");
        var dbDir = Env("COVES_DB_DIR", "");

        try
        {
            if (Env("COVES_DB_RELOAD", "") == "1") EmptyDatabase();
            EnsureRuntime(DefaultDatabase);
            LoadDbIfEmpty(dbDir);
        }
        catch (Exception ex)
        {
            Log("startup failed: " + ex);
            return 1;
        }

        var listener = new TcpListener(IPAddress.Loopback, port);
        listener.Start();
        Log($"listening on 127.0.0.1:{port} (PostgreSQL {pgHost}:{pgPort}, database {DefaultDatabase})");
        while (true)
        {
            var sock = listener.AcceptSocket();
            sock.NoDelay = true;
            _ = Task.Run(() => new TdsConnection(sock).Run());
        }
    }

    static void EmptyDatabase()
    {
        using var c = Open(DefaultDatabase);
        using var cmd = new NpgsqlCommand("DROP SCHEMA IF EXISTS public CASCADE; CREATE SCHEMA public; DROP SCHEMA IF EXISTS tsql CASCADE;", c);
        cmd.ExecuteNonQuery();
        Log("db-load: database emptied (COVES_DB_RELOAD=1)");
    }

    /// <summary>Runs db/*.sql in name order when the database has no tables yet.</summary>
    static void LoadDbIfEmpty(string dir)
    {
        using (var c = Open(DefaultDatabase))
        using (var cmd = new NpgsqlCommand("SELECT count(*) FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace WHERE n.nspname = 'public' AND c.relkind = 'r'", c))
            if (Convert.ToInt64(cmd.ExecuteScalar()) > 0) { Log("db-load: database has tables; db/ not run"); return; }
        if (dir == "" || !Directory.Exists(dir)) { Log($"db-load: no db folder ({dir}); database left empty"); return; }
        var files = Directory.GetFiles(dir, "*.sql").OrderBy(f => Path.GetFileName(f), StringComparer.Ordinal).ToList();
        int errors = 0;
        using var session = new Session(DefaultDatabase);
        foreach (var file in files)
        {
            var name = Path.GetFileName(file);
            int before = errors, batches = 0, offset = 0;
            session.OnError = (e, stmt) =>
            {
                errors++;
                var first = stmt.Split('\n')[0].Trim();
                Log($"db-load: ERROR {name}:{offset + Math.Max(e.Line, 1)}: {e.Message}  [statement: {(first.Length > 120 ? first[..120] + "..." : first)}]");
            };
            // batches are split at GO lines here, so that one batch that does not parse does not stop the others
            var lines = File.ReadAllText(file).Replace("\r\n", "\n").Split('\n');
            int startLine = 0;
            for (int i = 0; i <= lines.Length; i++)
            {
                if (i < lines.Length && !System.Text.RegularExpressions.Regex.IsMatch(lines[i], @"^\s*GO\s*(--.*)?$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)) continue;
                var text = string.Join("\n", lines[startLine..i]);
                offset = startLine;
                startLine = i + 1;
                if (text.Trim().Length == 0) continue;
                var script = (TSqlScript)new TSql160Parser(true).Parse(new StringReader(text), out var parseErrors);
                if (parseErrors.Count > 0)
                {
                    foreach (var pe in parseErrors) Log($"db-load: ERROR {name}:{offset + pe.Line}:{pe.Column}: {pe.Message}");
                    errors++;
                    continue;
                }
                foreach (var batch in script.Batches)
                {
                    batches++;
                    session.Writer = new TdsWriter(null);
                    session.RunLoaderBatch(batch, text);
                }
            }
            Log($"db-load: {name}: {batches} batches, {errors - before} errors");
        }
        Log($"db-load: done, {files.Count} files, {errors} errors");
    }
}
