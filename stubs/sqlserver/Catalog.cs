// stand-in for SQL Server for COVES: what the translator needs to know about tables — their columns in
// the case CREATE TABLE wrote them, the identity column, the primary key, and the T-SQL types kept as domains.
using System.Collections.Concurrent;
using Npgsql;

namespace Coves.SqlStandIn;

public sealed class Catalog
{
    static readonly ConcurrentDictionary<string, Catalog> all = new(StringComparer.OrdinalIgnoreCase);
    public static Catalog For(string db) => all.GetOrAdd(db, _ => new Catalog());

    readonly ConcurrentDictionary<string, TableInfo> tables = new();
    readonly ConcurrentDictionary<(uint, int), string> domains = new();

    public void Invalidate(string table) { tables.TryRemove(table, out _); domains.Clear(); }

    /// <summary>A table (or view, or temp table) by its lower-case name; null when there is none.</summary>
    public TableInfo Get(NpgsqlConnection pg, string name)
    {
        bool temp = name.StartsWith('#');
        if (!temp && tables.TryGetValue(name, out var t)) return t;
        using var cmd = new NpgsqlCommand(@"
            SELECT a.attname, coalesce(c.orig, a.attname), a.attidentity <> '', ty.typname, array_position(k.indkey::int2[], a.attnum)
            FROM pg_attribute a JOIN pg_type ty ON ty.oid = a.atttypid
            LEFT JOIN tsql.columns c ON c.tbl = $1 AND c.col = a.attname
            LEFT JOIN pg_index k ON k.indrelid = a.attrelid AND k.indisprimary
            WHERE a.attrelid = to_regclass($2) AND a.attnum > 0 AND NOT a.attisdropped ORDER BY a.attnum", pg);
        cmd.Parameters.AddWithValue(name);
        cmd.Parameters.AddWithValue("\"" + name.Replace("\"", "\"\"") + "\"");
        var info = new TableInfo { Name = name };
        var key = new SortedList<int, string>();
        using (var r = cmd.ExecuteReader())
            while (r.Read())
            {
                info.Cols.Add(new ColInfo { Name = r.GetString(0), Orig = r.GetString(1), Identity = r.GetBoolean(2), Domain = r.GetString(3) });
                if (!r.IsDBNull(4)) key.Add(r.GetInt32(4), r.GetString(0));
            }
        info.Key = key.Values.ToList();
        if (info.Cols.Count == 0) return null;
        if (!temp) tables[name] = info;
        return info;
    }

    /// <summary>The type name of a table column (bit, tinyint, money... for the T-SQL domains).</summary>
    public string Domain(NpgsqlConnection pg, uint tableOid, int attnum)
    {
        if (domains.TryGetValue((tableOid, attnum), out var d)) return d;
        using var cmd = new NpgsqlCommand("SELECT ty.typname FROM pg_attribute a JOIN pg_type ty ON ty.oid = a.atttypid WHERE a.attrelid = $1 AND a.attnum = $2", pg);
        cmd.Parameters.AddWithValue(NpgsqlTypes.NpgsqlDbType.Oid, tableOid);
        cmd.Parameters.AddWithValue((short)attnum);
        d = cmd.ExecuteScalar() as string ?? "";
        domains[(tableOid, attnum)] = d;
        return d;
    }
}
