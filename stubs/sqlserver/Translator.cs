// stand-in for SQL Server for COVES: translation of T-SQL (a ScriptDom syntax tree) into PostgreSQL SQL.
// Expressions, queries, INSERT/UPDATE/DELETE and DDL are written out node by node; what the code and
// db/ do not use is refused with an error that names the construct.
using System.Globalization;
using System.Text;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace Coves.SqlStandIn;

/// <summary>
/// Turns a ScriptDom T-SQL syntax tree into PostgreSQL SQL text, recursing from statements through
/// queries and table sources down to expressions and predicates. The caller supplies catalog
/// lookups and variable text through the Table, Var, Global, TableVar and Assign delegates. A stack
/// of scopes lists the tables each query reads, so that comparisons, SET values and SELECT * can
/// find column details.
/// </summary>
public sealed class ColInfo { public string Name = "", Orig = ""; public bool Identity; public string Domain = ""; }
public sealed class TableInfo
{
    public string Name = "";
    public List<ColInfo> Cols = new();
    /// <summary>The primary key's columns, in key order.</summary>
    public List<string> Key = new();
    public ColInfo Identity => Cols.FirstOrDefault(c => c.Identity);
}

/// <summary>A result column as the query names it; Star marks a '*' the catalog could not expand.</summary>
public sealed class OutCol { public string Name = ""; public bool Star; }

public sealed class Translator
{
    /// <summary>Looks a table up by its (lower-case) PostgreSQL name; null when unknown.</summary>
    public Func<string, TableInfo> Table = _ => null;
    /// <summary>SQL text for a @variable (a literal of its value, or a PL/pgSQL variable name).</summary>
    public Func<string, string> Var = n => throw new TsqlError(137, $"Must declare the scalar variable \"{n}\".");
    /// <summary>SQL text for @@GLOBAL.</summary>
    public Func<string, string> Global = n => throw new TsqlError(137, $"Unsupported global variable {n}.");
    /// <summary>PostgreSQL table name of a table variable.</summary>
    public Func<string, string> TableVar = n => throw new TsqlError(1087, $"Must declare the table variable \"{n}\".");
    /// <summary>The select item for SELECT @var = expr (variable, kind, translated expr, position).</summary>
    public Func<string, AssignmentKind, string, int, string> Assign = (v, k, x, i) => x;

    readonly List<List<(string exposed, string table)>> scopes = new();

    public static string Q(string id) => "\"" + id.ToLowerInvariant().Replace("\"", "\"\"") + "\"";
    public static string Str(string s) => "'" + s.Replace("'", "''") + "'";
    static TsqlError Unsupported(TSqlFragment f, string what = null) =>
        new(50000, $"SQL Server stand-in does not support {what ?? f.GetType().Name} (line {f.StartLine}).");

    // ---------------------------------------------------------------- names

    /// <summary>The PostgreSQL name (unquoted, lower-case) of a table named in T-SQL.</summary>
    public static string PgTableName(SchemaObjectName n)
    {
        // Only the base name is kept, so dbo.t, other.t and a name with a database prefix all
        // reach one PostgreSQL table, whereas SQL Server keeps tables of different schemas apart.
        var b = n.BaseIdentifier.Value.ToLowerInvariant();
        return b;
    }

    public string TableRef(SchemaObjectName n)
    {
        var b = PgTableName(n);
        var schema = n.SchemaIdentifier?.Value.ToLowerInvariant();
        if (b is "sysobjects" or "sysdatabases") return "tsql." + b;
        if (schema == "information_schema") return "information_schema." + Q(b);
        return Q(b);
    }

    // ---------------------------------------------------------------- expressions

    public string Expr(ScalarExpression e)
    {
        switch (e)
        {
            case null: return "NULL";
            case IntegerLiteral i: return i.Value;
            case NumericLiteral n: return n.Value;
            case MoneyLiteral m: return m.Value.TrimStart('$');
            case RealLiteral r: return $"'{r.Value}'::double precision";
            case StringLiteral s: return Str(s.Value);
            case NullLiteral: return "NULL";
            case DefaultLiteral: return "DEFAULT";
            case BinaryLiteral b: return $"'\\x{b.Value[2..]}'::bytea";
            case IdentifierLiteral id: return Str(id.Value);
            case VariableReference v: return Var(v.Name);
            case GlobalVariableExpression g: return Global(g.Name.ToUpperInvariant());
            case ParenthesisExpression p: return "(" + Expr(p.Expression) + ")";
            case ColumnReferenceExpression c: return Column(c);
            case UnaryExpression u:
                return u.UnaryExpressionType switch
                {
                    UnaryExpressionType.Negative => "(-" + Expr(u.Expression) + ")",
                    UnaryExpressionType.Positive => Expr(u.Expression),
                    _ => "(~" + Expr(u.Expression) + ")"
                };
            case BinaryExpression b:
            {
                var op = b.BinaryExpressionType switch
                {
                    BinaryExpressionType.Add => "+", BinaryExpressionType.Subtract => "-", BinaryExpressionType.Multiply => "*",
                    BinaryExpressionType.Divide => "/", BinaryExpressionType.Modulo => "%", BinaryExpressionType.BitwiseAnd => "&",
                    BinaryExpressionType.BitwiseOr => "|", BinaryExpressionType.BitwiseXor => "#", _ => throw Unsupported(b)
                };
                return "(" + Expr(b.FirstExpression) + " " + op + " " + Expr(b.SecondExpression) + ")";
            }
            case ScalarSubquery sq: return "(" + Query(sq.QueryExpression, null, null, false) + ")";
            case SearchedCaseExpression sc:
            {
                var sb = new StringBuilder("CASE");
                foreach (var w in sc.WhenClauses) sb.Append(" WHEN ").Append(Bool(w.WhenExpression)).Append(" THEN ").Append(Expr(w.ThenExpression));
                if (sc.ElseExpression != null) sb.Append(" ELSE ").Append(Expr(sc.ElseExpression));
                return sb.Append(" END").ToString();
            }
            case SimpleCaseExpression sc:
            {
                var sb = new StringBuilder("CASE ").Append(Expr(sc.InputExpression));
                foreach (var w in sc.WhenClauses) sb.Append(" WHEN ").Append(Expr(w.WhenExpression)).Append(" THEN ").Append(Expr(w.ThenExpression));
                if (sc.ElseExpression != null) sb.Append(" ELSE ").Append(Expr(sc.ElseExpression));
                return sb.Append(" END").ToString();
            }
            case CoalesceExpression co: return "COALESCE(" + string.Join(", ", co.Expressions.Select(Expr)) + ")";
            case NullIfExpression ni: return "NULLIF(" + Expr(ni.FirstExpression) + ", " + Expr(ni.SecondExpression) + ")";
            case IIfCall iif: return "CASE WHEN " + Bool(iif.Predicate) + " THEN " + Expr(iif.ThenExpression) + " ELSE " + Expr(iif.ElseExpression) + " END";
            case CastCall cc: return Convert(cc.DataType, cc.Parameter, null);
            case ConvertCall cv: return Convert(cv.DataType, cv.Parameter, cv.Style);
            // TRY_CAST and TRY_CONVERT are written exactly as CAST and CONVERT, so a value that
            // cannot be converted raises an error here, whereas SQL Server returns NULL for it.
            case TryCastCall tc: return Convert(tc.DataType, tc.Parameter, null);
            case TryConvertCall tv: return Convert(tv.DataType, tv.Parameter, tv.Style);
            case LeftFunctionCall l: return "left((" + Expr(l.Parameters[0]) + ")::text, " + Expr(l.Parameters[1]) + ")";
            case RightFunctionCall r: return "right((" + Expr(r.Parameters[0]) + ")::text, " + Expr(r.Parameters[1]) + ")";
            case ParameterlessCall pc:
                return pc.ParameterlessCallType == ParameterlessCallType.CurrentTimestamp ? "tsql.getdate()" : "current_user";
            case FunctionCall f: return Function(f);
        }
        throw Unsupported(e);
    }

    string Column(ColumnReferenceExpression c)
    {
        if (c.ColumnType == ColumnType.Wildcard) return "*";
        if (c.ColumnType != ColumnType.Regular) throw Unsupported(c, "column reference " + c.ColumnType);
        var ids = c.MultiPartIdentifier.Identifiers;
        if (ids.Count == 1) return Q(ids[0].Value);
        var tbl = ids[^2].Value.ToLowerInvariant();
        return Q(tbl) + "." + Q(ids[^1].Value);
    }

    /// <summary>A date part given as a bare word (day, mi, ...) or a string.</summary>
    static string Unit(ScalarExpression e) => e switch
    {
        ColumnReferenceExpression c => Str(c.MultiPartIdentifier.Identifiers[^1].Value.ToLowerInvariant()),
        StringLiteral s => Str(s.Value.ToLowerInvariant()),
        IdentifierLiteral i => Str(i.Value.ToLowerInvariant()),
        _ => throw Unsupported(e, "date part " + e.GetType().Name)
    };

    /// <summary>A numeric literal as an untyped string, so that it takes the type of what it meets (ISNULL(x, 0)).</summary>
    string Adaptable(ScalarExpression e)
    {
        if (e is IntegerLiteral or NumericLiteral) return Str(Expr(e));
        if (e is UnaryExpression { UnaryExpressionType: UnaryExpressionType.Negative, Expression: IntegerLiteral or NumericLiteral } u)
            return Str("-" + Expr(u.Expression));
        return Expr(e);
    }

    string Function(FunctionCall f)
    {
        var name = f.FunctionName.Value.ToLowerInvariant();
        var a = f.Parameters;
        string A(int i) => Expr(a[i]);
        string All() => string.Join(", ", a.Select(Expr));
        if (f.CallTarget != null)
        {
            if (f.CallTarget is MultiPartIdentifierCallTarget) return Q(name) + "(" + All() + ")";
            throw Unsupported(f, "method call " + name);
        }
        string distinct = f.UniqueRowFilter == UniqueRowFilter.Distinct ? "DISTINCT " : "";
        string over = f.OverClause == null ? "" : " " + Over(f.OverClause);
        switch (name)
        {
            case "isnull":
                // A number meeting a datetime is a count of days after 1900-01-01 (tsql.isnull).
                return (Adaptable(a[1]) != Expr(a[1]) ? "tsql.isnull(" : "COALESCE(") + A(0) + ", " + Adaptable(a[1]) + ")";
            case "len": return "length(rtrim((" + A(0) + ")::text))";
            case "datalength": return "octet_length((" + A(0) + ")::text)";
            case "ltrim": return "ltrim((" + A(0) + ")::text)";
            case "rtrim": return "rtrim((" + A(0) + ")::text)";
            case "trim": return "btrim((" + A(0) + ")::text)";
            case "upper": return "upper((" + A(0) + ")::text)";
            case "lower": return "lower((" + A(0) + ")::text)";
            case "substring": return "substr((" + A(0) + ")::text, " + A(1) + ", " + A(2) + ")";
            // The "C" collation makes the search case-sensitive, whereas SQL Server's REPLACE
            // under a case-insensitive collation also replaces matches that differ only in case.
            case "replace": return "replace((" + A(0) + ")::text COLLATE \"C\", (" + A(1) + ")::text, (" + A(2) + ")::text)";
            case "charindex": return "tsql.charindex(" + All() + ")";
            // Only the '%' characters are removed and the rest goes to tsql.charindex as search
            // text, so this translation gives '_' and [..] none of the wildcard meaning they have
            // in SQL Server's PATINDEX, and it adds no anchoring at the start for a pattern that
            // lacks a leading '%'.
            case "patindex": return "tsql.charindex(replace(" + A(0) + ", '%', ''), " + A(1) + ")";
            case "reverse": return "reverse((" + A(0) + ")::text)";
            case "space": return "repeat(' ', " + A(0) + ")";
            case "replicate": return "repeat((" + A(0) + ")::text, " + A(1) + ")";
            case "char": case "nchar": return "chr(" + A(0) + ")";
            case "ascii": case "unicode": return "ascii(" + A(0) + ")";
            case "str": return "tsql.str(" + All() + ")";
            case "concat": return "concat(" + All() + ")";
            case "getdate": case "sysdatetime": case "current_timestamp": case "getutcdate": return "tsql.getdate()";
            case "year": case "month": case "day": return $"tsql.datepart('{name}', {A(0)})";
            case "datepart": return "tsql.datepart(" + Unit(a[0]) + ", " + A(1) + ")";
            case "datename": return "tsql.datename(" + Unit(a[0]) + ", " + A(1) + ")";
            case "dateadd": return "tsql.dateadd(" + Unit(a[0]) + ", " + A(1) + ", " + A(2) + ")";
            case "datediff": return "tsql.datediff(" + Unit(a[0]) + ", " + A(1) + ", " + A(2) + ")";
            case "isdate": return "tsql.isdate((" + A(0) + ")::text)";
            case "isnumeric": return "tsql.isnumeric((" + A(0) + ")::text)";
            case "abs": return "abs(" + A(0) + ")";
            case "ceiling": return "ceil(" + A(0) + ")";
            case "floor": return "floor(" + A(0) + ")";
            case "sign": return "sign(" + A(0) + ")";
            case "sqrt": return "sqrt(" + A(0) + ")";
            case "power": return "power(" + A(0) + ", " + A(1) + ")";
            case "round":
                return a.Count > 2 && !(a[2] is IntegerLiteral { Value: "0" })
                    ? "trunc((" + A(0) + ")::numeric, " + A(1) + ")"
                    : "round((" + A(0) + ")::numeric, " + A(1) + ")";
            case "count": return "count(" + distinct + (a.Count == 0 ? "*" : A(0)) + ")" + over + "::int";
            case "count_big": return "count(" + distinct + (a.Count == 0 ? "*" : A(0)) + ")" + over;
            case "sum": case "avg": case "min": case "max": case "stdev": case "var":
                var pgName = name switch { "stdev" => "stddev_samp", "var" => "var_samp", _ => name };
                return pgName + "(" + distinct + A(0) + ")" + over;
            case "row_number": case "rank": case "dense_rank": return name + "()" + over;
            case "newid": return "gen_random_uuid()";
            case "object_id": return "tsql.object_id(" + All() + ")";
            case "objectproperty": return "tsql.objectproperty(" + All() + ")";
            // The argument of DB_NAME is ignored and the current database is always named; SQL
            // Server returns the name of the database whose id is given.
            case "db_name": return "current_database()";
            // Any argument is ignored here too; in SQL Server, USER_NAME(id) and SUSER_SNAME(sid)
            // name the given user or login, not the current one.
            case "user_name": case "suser_sname": case "suser_name": return "current_user";
            // A fixed value; SQL Server's HOST_NAME returns the name of the client workstation.
            case "host_name": return "'localhost'";
            // SCOPE_IDENTITY gets the same text as @@IDENTITY here; in SQL Server the two differ
            // when a trigger inserts into another table with an identity column, since
            // SCOPE_IDENTITY stays within the current scope.
            case "scope_identity": return Global("@@IDENTITY");
            case "ident_current": return "tsql.ident_current(" + A(0) + ")";
            case "error_message": return Global("ERROR_MESSAGE");
            case "error_number": return Global("ERROR_NUMBER");
            case "coalesce": return "COALESCE(" + All() + ")";
            case "nullif": return "NULLIF(" + All() + ")";
        }
        throw new TsqlError(195, $"'{f.FunctionName.Value}' is not a recognized built-in function name.");
    }

    string Over(OverClause o)
    {
        var parts = new List<string>();
        if (o.Partitions.Count > 0) parts.Add("PARTITION BY " + string.Join(", ", o.Partitions.Select(Expr)));
        if (o.OrderByClause != null) parts.Add(OrderBy(o.OrderByClause));
        return "OVER (" + string.Join(" ", parts) + ")";
    }

    /// <summary>CAST/CONVERT, with CONVERT's date styles.</summary>
    string Convert(DataTypeReference dt, ScalarExpression x, ScalarExpression style)
    {
        var t = SqlType.From(dt);
        var v = Expr(x);
        var st = style == null ? "0" : Expr(style);
        switch (t.Name)
        {
            case "char": case "varchar":
            {
                var s = $"tsql.to_varchar({v}, {st})";
                int len = t.Size == 0 ? 30 : t.Size;
                if (dt is SqlDataTypeReference sd && sd.Parameters.Count == 0) len = 30;
                if (len < 0) return s;
                return t.Name == "char" ? $"rpad(left({s}, {len}), {len})" : $"left({s}, {len})";
            }
            case "datetime": case "smalldatetime": case "date":
                var d = style != null ? $"tsql.to_datetime({v}, {st})" : $"({v})::timestamp(3)";
                return t.Name == "date" ? $"({d})::date" : t.Name == "smalldatetime" ? $"({d})::timestamp(0)" : d;
            case "int": case "bigint": case "smallint": case "tinyint":
                // A string such as '1.5' passes through numeric and is truncated to 1 here,
                // whereas SQL Server refuses to convert such a string to an integer type.
                return $"trunc(({v})::numeric)::{t.Pg}";
            // Because the value goes through numeric, the strings 'true' and 'false' fail here,
            // while SQL Server converts them to 1 and 0 for bit.
            case "bit": return $"(CASE WHEN ({v})::numeric <> 0 THEN 1 ELSE 0 END)::smallint";
            default: return $"({v})::{t.Pg}";
        }
    }

    // ---------------------------------------------------------------- predicates

    public string Bool(BooleanExpression b)
    {
        switch (b)
        {
            case BooleanBinaryExpression bb:
                return "(" + Bool(bb.FirstExpression) + (bb.BinaryExpressionType == BooleanBinaryExpressionType.And ? " AND " : " OR ") + Bool(bb.SecondExpression) + ")";
            case BooleanNotExpression n: return "(NOT " + Bool(n.Expression) + ")";
            case BooleanParenthesisExpression p: return "(" + Bool(p.Expression) + ")";
            case BooleanComparisonExpression c:
            {
                var op = c.ComparisonType switch
                {
                    BooleanComparisonType.Equals => "=", BooleanComparisonType.NotEqualToBrackets => "<>",
                    BooleanComparisonType.NotEqualToExclamation => "<>", BooleanComparisonType.GreaterThan => ">",
                    BooleanComparisonType.LessThan => "<", BooleanComparisonType.GreaterThanOrEqualTo => ">=",
                    BooleanComparisonType.LessThanOrEqualTo => "<=", BooleanComparisonType.NotLessThan => ">=",
                    BooleanComparisonType.NotGreaterThan => "<=", _ => throw Unsupported(c, "comparison " + c.ComparisonType)
                };
                return "(" + Fit(Expr(c.FirstExpression), () => ColumnInfo(c.SecondExpression)) + " " + op + " "
                    + Fit(Expr(c.SecondExpression), () => ColumnInfo(c.FirstExpression)) + ")";
            }
            case BooleanIsNullExpression isn: return "(" + Expr(isn.Expression) + (isn.IsNot ? " IS NOT NULL)" : " IS NULL)");
            case BooleanTernaryExpression t:
                return "(" + Expr(t.FirstExpression) + (t.TernaryExpressionType == BooleanTernaryExpressionType.NotBetween ? " NOT BETWEEN " : " BETWEEN ")
                    + Expr(t.SecondExpression) + " AND " + Expr(t.ThirdExpression) + ")";
            case InPredicate ip:
            {
                var list = ip.Subquery != null ? Query(ip.Subquery.QueryExpression, null, null, false) : string.Join(", ", ip.Values.Select(Expr));
                return "(" + Expr(ip.Expression) + (ip.NotDefined ? " NOT IN (" : " IN (") + list + "))";
            }
            case LikePredicate lp:
                return "((" + Expr(lp.FirstExpression) + ")::text COLLATE \"default\"" + (lp.NotDefined ? " NOT ILIKE " : " ILIKE ") + "(" + LikePattern(lp.SecondExpression) + ")"
                    + (lp.EscapeExpression != null ? " ESCAPE " + Expr(lp.EscapeExpression) : " ESCAPE ''") + ")";
            case ExistsPredicate ep: return "EXISTS (" + Query(ep.Subquery.QueryExpression, null, null, false) + ")";
            case SubqueryComparisonPredicate sp:
            {
                var op = sp.ComparisonType switch
                {
                    BooleanComparisonType.Equals => "=", BooleanComparisonType.NotEqualToBrackets => "<>", BooleanComparisonType.NotEqualToExclamation => "<>",
                    BooleanComparisonType.GreaterThan => ">", BooleanComparisonType.LessThan => "<", BooleanComparisonType.GreaterThanOrEqualTo => ">=",
                    BooleanComparisonType.LessThanOrEqualTo => "<=", _ => throw Unsupported(sp)
                };
                var q = sp.SubqueryComparisonPredicateType == SubqueryComparisonPredicateType.All ? "ALL" : "ANY";
                return "(" + Expr(sp.Expression) + " " + op + " " + q + " (" + Query(sp.Subquery.QueryExpression, null, null, false) + "))";
            }
        }
        throw Unsupported(b);
    }

    /// <summary>SQL Server reads '' as 0 where it meets an integer column; PostgreSQL refuses it.</summary>
    static string Fit(string sql, Func<ColInfo> column) =>
        sql == "''" && column()?.Domain is "int2" or "int4" or "int8" or "tinyint" ? "0" : sql;

    /// <summary>The table column that a column reference names, when the query's tables are known.</summary>
    ColInfo ColumnInfo(ScalarExpression e)
    {
        if (e is not ColumnReferenceExpression { ColumnType: ColumnType.Regular } c) return null;
        var ids = c.MultiPartIdentifier.Identifiers;
        var qual = ids.Count > 1 ? ids[^2].Value.ToLowerInvariant() : null;
        for (int i = scopes.Count - 1; i >= 0; i--)
            foreach (var (exposed, table) in scopes[i])
                if ((qual == null || qual == exposed) && table != null
                    && Table(table)?.Cols.Find(x => x.Name == ids[^1].Value.ToLowerInvariant()) is { } col) return col;
        return null;
    }

    /// <summary>LIKE patterns: T-SQL's [..] classes are kept only as literals; the rest is the same.</summary>
    string LikePattern(ScalarExpression e) => "(" + Expr(e) + ")::text";

    // ---------------------------------------------------------------- queries

    /// <summary>Translates a query. cols receives the result column names; assign (when not null) receives the
    /// variables of SELECT @v = ...; aliasAll names every column (for SELECT INTO / views).</summary>
    public string Query(QueryExpression q, List<OutCol> cols, List<(string var, AssignmentKind kind)> assign, bool aliasAll, bool keyOrder = false)
    {
        string sql;
        switch (q)
        {
            case QuerySpecification s: sql = Spec(s, cols, assign, aliasAll, keyOrder); break;
            case QueryParenthesisExpression p: sql = "(" + Query(p.QueryExpression, cols, assign, aliasAll) + ")"; break;
            case BinaryQueryExpression b:
            {
                var op = b.BinaryQueryExpressionType switch
                {
                    BinaryQueryExpressionType.Union => "UNION", BinaryQueryExpressionType.Except => "EXCEPT", _ => "INTERSECT"
                };
                sql = Query(b.FirstQueryExpression, cols, assign, aliasAll) + " " + op + (b.All ? " ALL " : " ") + Query(b.SecondQueryExpression, null, null, false);
                if (b.OrderByClause != null) sql += " " + OrderBy(b.OrderByClause);
                break;
            }
            default: throw Unsupported(q);
        }
        if (q.OffsetClause != null) sql += " OFFSET " + Expr(q.OffsetClause.OffsetExpression) + " ROWS FETCH NEXT " + Expr(q.OffsetClause.FetchExpression) + " ROWS ONLY";
        if (q.ForClause != null) throw Unsupported(q.ForClause, "FOR XML/BROWSE");
        return sql;
    }

    string Spec(QuerySpecification s, List<OutCol> cols, List<(string, AssignmentKind)> assign, bool aliasAll, bool keyOrder)
    {
        var scope = new List<(string, string)>();
        scopes.Add(scope);
        try
        {
            var from = s.FromClause == null ? "" : " FROM " + string.Join(", ", s.FromClause.TableReferences.Select(t => TableSource(t, scope)));
            var items = new List<string>();
            foreach (var el in s.SelectElements)
            {
                switch (el)
                {
                    case SelectScalarExpression se:
                    {
                        var x = Expr(se.Expression);
                        string name = se.ColumnName?.Value ?? (se.Expression is ColumnReferenceExpression cr && cr.ColumnType == ColumnType.Regular
                            ? cr.MultiPartIdentifier.Identifiers[^1].Value : "");
                        if (se.ColumnName != null || (aliasAll && name != "")) x += " AS " + Q(name);
                        else if (aliasAll) throw new TsqlError(1038, $"No column name was specified for column {items.Count + 1}.");
                        items.Add(x);
                        cols?.Add(new OutCol { Name = name });
                        break;
                    }
                    case SelectStarExpression st: items.Add(Star(st, scope, cols, aliasAll)); break;
                    case SelectSetVariable sv:
                        if (assign == null) throw new TsqlError(141, "A SELECT statement that assigns a value to a variable must not be combined with data-retrieval operations.");
                        items.Add(Assign(sv.Variable.Name, sv.AssignmentKind, Expr(sv.Expression), assign.Count));
                        assign.Add((sv.Variable.Name, sv.AssignmentKind));
                        break;
                    default: throw Unsupported(el);
                }
            }
            var sb = new StringBuilder("SELECT ");
            if (s.UniqueRowFilter == UniqueRowFilter.Distinct) sb.Append("DISTINCT ");
            sb.Append(string.Join(", ", items)).Append(from);
            if (s.WhereClause != null) sb.Append(" WHERE ").Append(Where(s.WhereClause));
            if (s.GroupByClause != null)
                sb.Append(" GROUP BY ").Append(string.Join(", ", s.GroupByClause.GroupingSpecifications.Select(g =>
                    g is ExpressionGroupingSpecification eg ? Expr(eg.Expression) : throw Unsupported(g))));
            if (s.HavingClause != null) sb.Append(" HAVING ").Append(Bool(s.HavingClause.SearchCondition));
            if (s.OrderByClause != null) sb.Append(' ').Append(OrderBy(s.OrderByClause));
            else if (keyOrder) sb.Append(KeyOrder(s, scope));
            if (s.TopRowFilter != null)
            {
                if (s.TopRowFilter.Percent || s.TopRowFilter.WithTies) throw Unsupported(s.TopRowFilter, "TOP PERCENT / WITH TIES");
                sb.Append(" LIMIT ").Append(Expr(s.TopRowFilter.Expression));
            }
            return sb.ToString();
        }
        finally { scopes.RemoveAt(scopes.Count - 1); }
    }

    /// <summary>SQL Server reads one table queried without ORDER BY through its clustered primary key, so
    /// its rows come in key order; PostgreSQL's come in storage order, which every UPDATE changes.</summary>
    string KeyOrder(QuerySpecification s, List<(string exposed, string table)> scope)
    {
        if (s.GroupByClause != null || s.HavingClause != null || s.UniqueRowFilter == UniqueRowFilter.Distinct || scope.Count != 1
            || s.FromClause.TableReferences[0] is not NamedTableReference || scope[0].table == null) return "";
        var aggregates = new Aggregates();
        foreach (var el in s.SelectElements) el.Accept(aggregates);
        var info = Table(scope[0].table);
        if (aggregates.Found || info == null || info.Key.Count == 0) return "";
        return " ORDER BY " + string.Join(", ", info.Key.Select(k => Q(scope[0].exposed) + "." + Q(k)));
    }

    /// <summary>Finds an aggregate in a select list, outside its subqueries.</summary>
    sealed class Aggregates : TSqlFragmentVisitor
    {
        public bool Found;
        public override void ExplicitVisit(ScalarSubquery node) { }
        public override void Visit(FunctionCall f) =>
            Found |= f.FunctionName.Value.ToLowerInvariant() is "count" or "count_big" or "sum" or "avg" or "min" or "max" or "stdev" or "var";
    }

    string Where(WhereClause w)
    {
        if (w.Cursor != null) throw Unsupported(w, "WHERE CURRENT OF");
        return Bool(w.SearchCondition);
    }

    public string OrderBy(OrderByClause o) => "ORDER BY " + string.Join(", ", o.OrderByElements.Select(e =>
        Expr(e.Expression) + (e.SortOrder == SortOrder.Descending ? " DESC NULLS LAST" : " ASC NULLS FIRST")));

    string Star(SelectStarExpression st, List<(string exposed, string table)> scope, List<OutCol> cols, bool aliasAll)
    {
        var qual = st.Qualifier?.Identifiers[^1].Value.ToLowerInvariant();
        var parts = new List<string>();
        foreach (var (exposed, table) in scope)
        {
            if (qual != null && exposed != qual) continue;
            var info = table == null ? null : Table(table);
            if (info == null)
            {
                parts.Add(Q(exposed) + ".*");
                cols?.Add(new OutCol { Star = true });
                continue;
            }
            foreach (var c in info.Cols)
            {
                parts.Add(Q(exposed) + "." + Q(c.Name) + (aliasAll ? " AS " + Q(c.Name) : ""));
                cols?.Add(new OutCol { Name = c.Orig });
            }
        }
        if (parts.Count == 0)
        {
            if (qual != null) throw new TsqlError(107, $"The column prefix '{st.Qualifier.Identifiers[^1].Value}' does not match with a table name or alias name used in the query.");
            parts.Add("*"); cols?.Add(new OutCol { Star = true });
        }
        return string.Join(", ", parts);
    }

    public string TableSource(TableReference t, List<(string exposed, string table)> scope)
    {
        switch (t)
        {
            case NamedTableReference n:
            {
                var sql = TableRef(n.SchemaObject);
                var pgName = n.SchemaObject.BaseIdentifier.Value.ToLowerInvariant();
                var exposed = n.Alias?.Value.ToLowerInvariant() ?? pgName;
                scope?.Add((exposed, sql.StartsWith("tsql.") || sql.StartsWith("information_schema.") ? null : pgName));
                return sql + (n.Alias != null ? " AS " + Q(n.Alias.Value) : "");
            }
            case VariableTableReference v:
            {
                var name = TableVar(v.Variable.Name);
                var exposed = v.Alias?.Value.ToLowerInvariant() ?? v.Variable.Name.ToLowerInvariant();
                scope?.Add((exposed, name.Trim('"')));
                return Q(name.Trim('"')) + " AS " + Q(exposed);
            }
            case QualifiedJoin j:
            {
                var kind = j.QualifiedJoinType switch
                {
                    QualifiedJoinType.Inner => "JOIN", QualifiedJoinType.LeftOuter => "LEFT JOIN",
                    QualifiedJoinType.RightOuter => "RIGHT JOIN", _ => "FULL JOIN"
                };
                return TableSource(j.FirstTableReference, scope) + " " + kind + " " + TableSource(j.SecondTableReference, scope) + " ON " + Bool(j.SearchCondition);
            }
            case UnqualifiedJoin u:
            {
                var kind = u.UnqualifiedJoinType switch
                {
                    UnqualifiedJoinType.CrossJoin => " CROSS JOIN ", UnqualifiedJoinType.CrossApply => " CROSS JOIN LATERAL ",
                    _ => " LEFT JOIN LATERAL "
                };
                var right = TableSource(u.SecondTableReference, scope);
                return TableSource(u.FirstTableReference, scope) + kind + right + (u.UnqualifiedJoinType == UnqualifiedJoinType.OuterApply ? " ON true" : "");
            }
            case JoinParenthesisTableReference p: return "(" + TableSource(p.Join, scope) + ")";
            case QueryDerivedTable d:
            {
                var inner = Query(d.QueryExpression, null, null, false);
                scope?.Add((d.Alias.Value.ToLowerInvariant(), null));
                return "(" + inner + ") AS " + Q(d.Alias.Value);
            }
        }
        throw Unsupported(t);
    }

    // ---------------------------------------------------------------- data modification

    /// <summary>INSERT. identity: the table's identity column (RETURNING it), explicitIdentity: the list names it.</summary>
    public string Insert(InsertSpecification ins, out string table, out bool explicitIdentity)
    {
        if (ins.OutputClause != null || ins.OutputIntoClause != null) throw Unsupported(ins, "INSERT ... OUTPUT");
        string target;
        TableInfo info;
        switch (ins.Target)
        {
            case NamedTableReference n: target = TableRef(n.SchemaObject); table = PgTableName(n.SchemaObject); break;
            case VariableTableReference v: target = TableVar(v.Variable.Name); table = target.Trim('"'); break;
            default: throw Unsupported(ins.Target);
        }
        info = Table(table);
        List<string> colNames;
        if (ins.Columns.Count > 0) colNames = ins.Columns.Select(c => c.MultiPartIdentifier.Identifiers[^1].Value.ToLowerInvariant()).ToList();
        else if (info != null) colNames = info.Cols.Where(c => !c.Identity).Select(c => c.Name).ToList();
        else colNames = null;
        var ident = info?.Identity;
        explicitIdentity = ident != null && colNames != null && colNames.Contains(ident.Name);
        var sb = new StringBuilder("INSERT INTO ").Append(target);
        string source;
        switch (ins.InsertSource)
        {
            case ValuesInsertSource v when v.IsDefaultValues: source = " DEFAULT VALUES"; colNames = null; break;
            case ValuesInsertSource v:
                source = " VALUES " + string.Join(", ", v.RowValues.Select(r => "(" + string.Join(", ", r.ColumnValues.Select((x, i) =>
                    Fit(Expr(x), () => colNames != null && i < colNames.Count ? info?.Cols.Find(c => c.Name == colNames[i]) : null))) + ")"));
                break;
            case SelectInsertSource s: source = " " + Query(s.Select, null, null, false); break;
            default: throw Unsupported(ins.InsertSource, "INSERT ... EXEC");
        }
        if (colNames != null) sb.Append(" (").Append(string.Join(", ", colNames.Select(Q))).Append(')');
        sb.Append(source);
        if (ident != null) sb.Append(" RETURNING ").Append(Q(ident.Name));
        return sb.ToString();
    }

    /// <summary>UPDATE, with T-SQL's FROM: the target is taken out of the FROM list and its join conditions go to WHERE.</summary>
    public string Update(UpdateSpecification u)
    {
        if (u.OutputClause != null || u.OutputIntoClause != null || u.TopRowFilter != null) throw Unsupported(u, "UPDATE with OUTPUT/TOP");
        var (target, alias, from, conds, scope) = DmlTarget(u.Target, u.FromClause);
        scopes.Add(scope);
        try
        {
            var sets = new List<string>();
            foreach (var sc in u.SetClauses)
            {
                if (sc is not AssignmentSetClause a || a.Column == null) throw Unsupported(sc, "SET @variable = column = ... in UPDATE");
                var col = Q(a.Column.MultiPartIdentifier.Identifiers[^1].Value);
                var val = Fit(Expr(a.NewValue), () => ColumnInfo(a.Column));
                val = a.AssignmentKind switch
                {
                    AssignmentKind.Equals => val,
                    AssignmentKind.AddEquals => $"{col} + ({val})",
                    AssignmentKind.SubtractEquals => $"{col} - ({val})",
                    AssignmentKind.MultiplyEquals => $"{col} * ({val})",
                    AssignmentKind.DivideEquals => $"{col} / ({val})",
                    _ => throw Unsupported(a)
                };
                if (a.AssignmentKind != AssignmentKind.Equals && alias != null) val = val.Replace(col + " ", Q(alias) + "." + col + " ");
                sets.Add(col + " = " + val);
            }
            var sb = new StringBuilder("UPDATE ").Append(target);
            if (alias != null) sb.Append(" AS ").Append(Q(alias));
            sb.Append(" SET ").Append(string.Join(", ", sets));
            if (from != null) sb.Append(" FROM ").Append(from);
            if (u.WhereClause != null) conds.Add(Where(u.WhereClause));
            if (conds.Count > 0) sb.Append(" WHERE ").Append(string.Join(" AND ", conds));
            return sb.ToString();
        }
        finally { scopes.RemoveAt(scopes.Count - 1); }
    }

    public string Delete(DeleteSpecification d)
    {
        if (d.OutputClause != null || d.OutputIntoClause != null || d.TopRowFilter != null) throw Unsupported(d, "DELETE with OUTPUT/TOP");
        var (target, alias, from, conds, scope) = DmlTarget(d.Target, d.FromClause);
        scopes.Add(scope);
        try
        {
            var sb = new StringBuilder("DELETE FROM ").Append(target);
            if (alias != null) sb.Append(" AS ").Append(Q(alias));
            if (from != null) sb.Append(" USING ").Append(from);
            if (d.WhereClause != null) conds.Add(Where(d.WhereClause));
            if (conds.Count > 0) sb.Append(" WHERE ").Append(string.Join(" AND ", conds));
            return sb.ToString();
        }
        finally { scopes.RemoveAt(scopes.Count - 1); }
    }

    public static string TargetTable(TableReference t) => t switch
    {
        NamedTableReference n => PgTableName(n.SchemaObject),
        _ => null
    };

    (string target, string alias, string from, List<string> conds, List<(string, string)> scope) DmlTarget(TableReference targetRef, FromClause fromClause)
    {
        var scope = new List<(string, string)>();
        var conds = new List<string>();
        string target, targetName;
        switch (targetRef)
        {
            case NamedTableReference n: target = TableRef(n.SchemaObject); targetName = n.SchemaObject.BaseIdentifier.Value.ToLowerInvariant(); break;
            case VariableTableReference v: target = TableVar(v.Variable.Name); targetName = v.Variable.Name.ToLowerInvariant(); break;
            default: throw Unsupported(targetRef);
        }
        if (fromClause == null)
        {
            if (targetRef is NamedTableReference) scope.Add((targetName, targetName));
            return (target, null, null, conds, scope);
        }
        // Flatten the FROM list (inner joins only) and find the target in it, by alias or by name.
        var flat = new List<(TableReference t, string exposed)>();
        void Flatten(TableReference t)
        {
            switch (t)
            {
                case QualifiedJoin { QualifiedJoinType: QualifiedJoinType.Inner } j:
                    Flatten(j.FirstTableReference); Flatten(j.SecondTableReference);
                    scopes.Add(scope);
                    try { conds.Add(Bool(j.SearchCondition)); } finally { scopes.RemoveAt(scopes.Count - 1); }
                    break;
                case JoinParenthesisTableReference p: Flatten(p.Join); break;
                case NamedTableReference n: flat.Add((t, (n.Alias?.Value ?? n.SchemaObject.BaseIdentifier.Value).ToLowerInvariant())); break;
                case QueryDerivedTable d: flat.Add((t, d.Alias.Value.ToLowerInvariant())); break;
                default: throw Unsupported(t, "this kind of join in UPDATE/DELETE ... FROM");
            }
        }
        foreach (var t in fromClause.TableReferences) Flatten(t);
        int idx = flat.FindIndex(f => f.exposed == targetName);
        string alias = null;
        if (idx >= 0)
        {
            var tr = (NamedTableReference)flat[idx].t;
            target = TableRef(tr.SchemaObject);
            alias = tr.Alias?.Value;
            scope.Add((flat[idx].exposed, PgTableName(tr.SchemaObject)));
            flat.RemoveAt(idx);
        }
        var others = flat.Select(f => TableSource(f.t, scope)).ToList();
        // the join conditions were translated before the scope was complete; that only matters for '*', unused there
        return (target, alias, others.Count > 0 ? string.Join(", ", others) : null, conds, scope);
    }

    // ---------------------------------------------------------------- DDL

    public string ColumnDef(ColumnDefinition c, List<string> tableConstraints)
    {
        if (c.ComputedColumnExpression != null) throw Unsupported(c, "computed columns");
        var t = SqlType.From(c.DataType);
        var sb = new StringBuilder(Q(c.ColumnIdentifier.Value)).Append(' ').Append(t.PgColumn);
        if (c.IdentityOptions != null)
        {
            var seed = c.IdentityOptions.IdentitySeed != null ? Expr(c.IdentityOptions.IdentitySeed) : "1";
            var inc = c.IdentityOptions.IdentityIncrement != null ? Expr(c.IdentityOptions.IdentityIncrement) : "1";
            // BY DEFAULT lets an INSERT give the identity column a value freely, whereas SQL
            // Server refuses an explicit identity value unless IDENTITY_INSERT is ON for the
            // table.
            sb.Append($" GENERATED BY DEFAULT AS IDENTITY (START WITH {seed} INCREMENT BY {inc})");
        }
        if (c.DefaultConstraint != null) sb.Append(" DEFAULT ").Append(Expr(c.DefaultConstraint.Expression));
        foreach (var k in c.Constraints)
        {
            switch (k)
            {
                case NullableConstraintDefinition n: sb.Append(n.Nullable ? " NULL" : " NOT NULL"); break;
                case UniqueConstraintDefinition u:
                    if (k.ConstraintIdentifier != null) sb.Append(" CONSTRAINT ").Append(Q(k.ConstraintIdentifier.Value));
                    sb.Append(u.IsPrimaryKey ? " PRIMARY KEY" : " UNIQUE");
                    break;
                case CheckConstraintDefinition ck: sb.Append(" CHECK (").Append(Bool(ck.CheckCondition)).Append(')'); break;
                case ForeignKeyConstraintDefinition fk:
                    sb.Append(" REFERENCES ").Append(TableRef(fk.ReferenceTableName));
                    if (fk.ReferencedTableColumns.Count > 0) sb.Append(" (").Append(string.Join(", ", fk.ReferencedTableColumns.Select(x => Q(x.Value)))).Append(')');
                    break;
                default: throw Unsupported(k);
            }
        }
        return sb.ToString();
    }

    public string TableConstraint(ConstraintDefinition k, string table)
    {
        var name = k.ConstraintIdentifier != null ? "CONSTRAINT " + Q(k.ConstraintIdentifier.Value) + " " : "";
        switch (k)
        {
            case UniqueConstraintDefinition u:
                return name + (u.IsPrimaryKey ? "PRIMARY KEY (" : "UNIQUE (") + string.Join(", ", u.Columns.Select(c => Q(c.Column.MultiPartIdentifier.Identifiers[^1].Value))) + ")";
            case CheckConstraintDefinition ck: return name + "CHECK (" + Bool(ck.CheckCondition) + ")";
            case ForeignKeyConstraintDefinition fk:
                var s = name + "FOREIGN KEY (" + string.Join(", ", fk.Columns.Select(x => Q(x.Value))) + ") REFERENCES " + TableRef(fk.ReferenceTableName);
                if (fk.ReferencedTableColumns.Count > 0) s += " (" + string.Join(", ", fk.ReferencedTableColumns.Select(x => Q(x.Value))) + ")";
                // Only CASCADE is written. SET NULL and SET DEFAULT actions, which SQL Server
                // supports, are dropped, so PostgreSQL's default NO ACTION applies to them.
                if (fk.DeleteAction == DeleteUpdateAction.Cascade) s += " ON DELETE CASCADE";
                if (fk.UpdateAction == DeleteUpdateAction.Cascade) s += " ON UPDATE CASCADE";
                return s;
        }
        throw Unsupported(k);
    }
}
