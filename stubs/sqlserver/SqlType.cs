// stand-in for SQL Server for COVES: T-SQL data types and their PostgreSQL counterparts.
using System.Globalization;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace Coves.SqlStandIn;

public sealed class SqlType
{
    /// <summary>int, bigint, smallint, tinyint, bit, decimal, money, smallmoney, float, real, datetime,
    /// smalldatetime, date, time, char, varchar, varbinary, uniqueidentifier, table, cursor.</summary>
    public readonly string Name;
    /// <summary>Length of char/varchar (-1 = max), or precision of decimal.</summary>
    public readonly int Size;
    public readonly int Scale;

    public SqlType(string name, int size = 0, int scale = 0) { Name = name; Size = size; Scale = scale; }
    public static SqlType Of(string name) => name switch
    {
        "decimal" => new SqlType("decimal", 18, 0),
        "varchar" => new SqlType("varchar", 30),
        _ => new SqlType(name)
    };

    public bool IsString => Name is "char" or "varchar";
    public bool IsInteger => Name is "int" or "bigint" or "smallint" or "tinyint" or "bit";
    public bool IsExact => Name is "decimal" or "money" or "smallmoney";

    public static SqlType From(DataTypeReference dt)
    {
        if (dt is SqlDataTypeReference s)
        {
            int P(int i, int def)
            {
                if (s.Parameters.Count <= i) return def;
                if (s.Parameters[i] is MaxLiteral) return -1;
                return int.Parse(s.Parameters[i].Value, CultureInfo.InvariantCulture);
            }
            switch (s.SqlDataTypeOption)
            {
                case SqlDataTypeOption.Int: return new("int");
                case SqlDataTypeOption.BigInt: return new("bigint");
                case SqlDataTypeOption.SmallInt: return new("smallint");
                case SqlDataTypeOption.TinyInt: return new("tinyint");
                case SqlDataTypeOption.Bit: return new("bit");
                case SqlDataTypeOption.Decimal: case SqlDataTypeOption.Numeric: return new("decimal", P(0, 18), P(1, 0));
                case SqlDataTypeOption.Money: return new("money");
                case SqlDataTypeOption.SmallMoney: return new("smallmoney");
                case SqlDataTypeOption.Float: return new(P(0, 53) <= 24 ? "real" : "float");
                case SqlDataTypeOption.Real: return new("real");
                // datetime2 and datetimeoffset become datetime in this stub, so their finer
                // fractional seconds and the offset of a datetimeoffset are lost. SQL Server keeps
                // each of them as its own type.
                case SqlDataTypeOption.DateTime: case SqlDataTypeOption.DateTime2: case SqlDataTypeOption.DateTimeOffset: return new("datetime");
                case SqlDataTypeOption.SmallDateTime: return new("smalldatetime");
                case SqlDataTypeOption.Date: return new("date");
                case SqlDataTypeOption.Time: return new("time");
                case SqlDataTypeOption.Char: case SqlDataTypeOption.NChar: return new("char", P(0, 1));
                case SqlDataTypeOption.VarChar: case SqlDataTypeOption.NVarChar: return new("varchar", P(0, 1));
                case SqlDataTypeOption.Text: case SqlDataTypeOption.NText: return new("varchar", -1);
                // binary, image, timestamp and rowversion all become a varbinary with no length in
                // this stub. In SQL Server, binary is fixed-length, and the server fills a
                // rowversion column on each insert and update.
                case SqlDataTypeOption.Binary: case SqlDataTypeOption.VarBinary: case SqlDataTypeOption.Image:
                case SqlDataTypeOption.Timestamp: case SqlDataTypeOption.Rowversion: return new("varbinary");
                case SqlDataTypeOption.UniqueIdentifier: return new("uniqueidentifier");
                // sql_variant becomes varchar(max) in this stub, so the base type of a stored
                // value is not kept, unlike in SQL Server.
                case SqlDataTypeOption.Sql_Variant: return new("varchar", -1);
                case SqlDataTypeOption.Cursor: return new("cursor");
            }
            throw new TsqlError(2715, $"Column, parameter, or variable: cannot find data type {s.SqlDataTypeOption}.");
        }
        if (dt is UserDataTypeReference u)
        {
            var n = u.Name.BaseIdentifier.Value.ToLowerInvariant();
            if (n == "sysname") return new("varchar", 128);
            if (n is "int" or "bigint" or "smallint" or "tinyint" or "bit" or "money" or "smallmoney" or "float" or "real"
                or "datetime" or "smalldatetime" or "date" or "uniqueidentifier") return new(n);
            // Only built-in names are looked up, so an alias type made with CREATE TYPE raises
            // error 2715 in this stub, while SQL Server resolves it to its base type.
            throw new TsqlError(2715, $"Column, parameter, or variable: cannot find data type {u.Name.BaseIdentifier.Value}.");
        }
        // xml becomes varchar(max) in this stub, without the well-formedness checks SQL Server
        // makes on xml values.
        if (dt is XmlDataTypeReference) return new("varchar", -1);
        throw new TsqlError(2715, "Cannot find data type " + dt.GetType().Name);
    }

    /// <summary>The PostgreSQL type for a variable, a parameter or a CAST.</summary>
    public string Pg => Name switch
    {
        "int" => "integer", "bigint" => "bigint", "smallint" => "smallint", "tinyint" => "smallint", "bit" => "smallint",
        "decimal" => $"numeric({Math.Clamp(Size, 1, 1000)},{Scale})", "money" => "numeric(19,4)", "smallmoney" => "numeric(10,4)",
        "float" => "double precision", "real" => "real", "datetime" => "timestamp(3)", "smalldatetime" => "timestamp(0)",
        "date" => "date", "time" => "time", "char" => Size < 0 ? "text" : $"char({Size})",
        "varchar" => Size < 0 ? "text" : $"varchar({Size})", "varbinary" => "bytea", "uniqueidentifier" => "uuid",
        _ => "text"
    };

    /// <summary>The PostgreSQL type for a table column (domains keep bit/tinyint/money apart; strings compare case-insensitively).</summary>
    public string PgColumn => Name switch
    {
        "bit" => "tsql.bit", "tinyint" => "tsql.tinyint", "money" => "tsql.money", "smallmoney" => "tsql.smallmoney",
        "smalldatetime" => "tsql.smalldatetime",
        "char" or "varchar" => Pg + " COLLATE tsql.ci",
        _ => Pg
    };

    /// <summary>The TDS column this type is sent as.</summary>
    public TdsColumn Tds(string name) => Name switch
    {
        "int" => new TdsColumn { Name = name, Kind = TdsKind.Int4 },
        "bigint" => new TdsColumn { Name = name, Kind = TdsKind.Int8 },
        "smallint" => new TdsColumn { Name = name, Kind = TdsKind.Int2 },
        "tinyint" => new TdsColumn { Name = name, Kind = TdsKind.Int1 },
        "bit" => new TdsColumn { Name = name, Kind = TdsKind.Bit },
        "decimal" => new TdsColumn { Name = name, Kind = TdsKind.Decimal, Precision = (byte)Math.Clamp(Size, 1, 38), Scale = (byte)Scale },
        "money" or "smallmoney" => new TdsColumn { Name = name, Kind = TdsKind.Money },
        "float" => new TdsColumn { Name = name, Kind = TdsKind.Float8 },
        "real" => new TdsColumn { Name = name, Kind = TdsKind.Float4 },
        "datetime" or "smalldatetime" or "date" => new TdsColumn { Name = name, Kind = TdsKind.DateTime },
        "uniqueidentifier" => new TdsColumn { Name = name, Kind = TdsKind.Guid },
        "varbinary" => new TdsColumn { Name = name, Kind = TdsKind.VarBinary },
        _ => new TdsColumn { Name = name, Kind = TdsKind.NVarChar }
    };

    /// <summary>A value of this type as a SQL literal. Strings stay untyped so that PostgreSQL converts
    /// them to whatever they meet, as SQL Server does with its implicit conversions.</summary>
    public string Literal(object v)
    {
        if (v == null || v is DBNull)
            return Name switch
            {
                "char" or "varchar" => "NULL",
                _ => $"NULL::{Pg}"
            };
        switch (Name)
        {
            case "char": case "varchar":
            {
                var s = Convert.ToString(v, CultureInfo.InvariantCulture);
                return Translator.Str(Name == "char" ? s.TrimEnd(' ') : s);
            }
            case "bit": return (v is bool b ? (b ? 1 : 0) : Convert.ToInt32(v) != 0 ? 1 : 0).ToString();
            case "int": case "bigint": case "smallint": case "tinyint":
            {
                var n = Convert.ToInt64(v, CultureInfo.InvariantCulture);
                return n < 0 ? $"({n})" : n.ToString(CultureInfo.InvariantCulture);
            }
            case "decimal": case "money": case "smallmoney":
            {
                var d = Convert.ToDecimal(v, CultureInfo.InvariantCulture);
                var s = d.ToString(CultureInfo.InvariantCulture);
                return d < 0 ? $"({s})" : s;
            }
            case "float": case "real":
                return $"'{Convert.ToDouble(v, CultureInfo.InvariantCulture).ToString("R", CultureInfo.InvariantCulture)}'::{Pg}";
            case "datetime": case "smalldatetime": case "date":
                return $"'{Convert.ToDateTime(v, CultureInfo.InvariantCulture):yyyy-MM-dd HH:mm:ss.fff}'::{Pg}";
            case "time": return $"'{v}'::time";
            case "uniqueidentifier": return $"'{v}'::uuid";
            case "varbinary": return $"'\\x{Convert.ToHexString((byte[])v)}'::bytea";
        }
        return Translator.Str(Convert.ToString(v, CultureInfo.InvariantCulture));
    }

    public override string ToString() => Name + (Size != 0 ? $"({Size}{(Name == "decimal" ? "," + Scale : "")})" : "");
}

/// <summary>An error as SQL Server reports it (number, severity, message).</summary>
public sealed class TsqlError : Exception
{
    public readonly int Number;
    public readonly byte Severity;
    public int Line;
    public string Proc = "";
    public TsqlError(int number, string message, byte severity = 16) : base(message) { Number = number; Severity = severity; }
}
