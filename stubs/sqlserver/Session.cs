// stand-in for SQL Server for COVES: one client session. Runs T-SQL batches, RPCs and procedures
// statement by statement: queries and data changes go to PostgreSQL (translated), while variables,
// IF/WHILE, cursors, EXEC of stored procedures and transactions are carried out here.
using System.Collections.Concurrent;
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.SqlServer.TransactSql.ScriptDom;
using Npgsql;

namespace Coves.SqlStandIn;

sealed class Var { public SqlType Type; public object Value; }

sealed class Frame
{
    public readonly Dictionary<string, Var> Vars = new(StringComparer.OrdinalIgnoreCase);
    public readonly Dictionary<string, string> TableVars = new(StringComparer.OrdinalIgnoreCase);
    public int Depth;
    public string Proc = "";
    public int ReturnValue;
    public int TryDepth;
    public TsqlError LastError;
}

sealed class Cursor { public QueryExpression Query; public List<object[]> Rows; public int Pos; }

enum Flow { Normal, Break, Continue, Return }

/// <summary>Where each argument of a procedure call comes from.</summary>
sealed class Arg
{
    public string Name; // null = positional
    public Func<SqlType, object> Value;
    public bool Output;
    public Action<object> SetBack;
    public bool IsDefault;
}

public sealed class Session : IDisposable
{
    public TdsWriter Writer;
    public readonly string Database;
    /// <summary>Called for each error (the db/ loader reports them with file and statement).</summary>
    public Action<TsqlError, string> OnError;
    readonly NpgsqlConnection pg;
    readonly Catalog cat;
    int tranCount;
    string identityInsert;
    decimal? lastIdentity;
    int rowCount, fetchStatus = -1, tableVarSeq;
    bool noCount;
    readonly Dictionary<string, Cursor> cursors = new(StringComparer.OrdinalIgnoreCase);
    volatile NpgsqlCommand running;
    volatile bool cancelled;
    string batchText = "";
    static readonly ConcurrentDictionary<string, (string text, ProcedureStatementBody body)> procCache = new(StringComparer.OrdinalIgnoreCase);
    static readonly bool Trace = Environment.GetEnvironmentVariable("COVES_SQL_TRACE") == "1";

    public Session(string database)
    {
        Database = database;
        pg = Program.OpenPg(database);
        cat = Catalog.For(database);
        Exec("SET DateStyle = 'ISO, MDY'");
    }

    public void Dispose() { try { pg.Dispose(); } catch { } }

    public void CancelRunning()
    {
        cancelled = true;
        try { running?.Cancel(); } catch { }
    }

    public void ResetConnection()
    {
        try
        {
            if (tranCount > 0) Exec("ROLLBACK");
            tranCount = 0;
            Exec("SET DateStyle = 'ISO, MDY'");
            Exec("DISCARD TEMP");
        }
        catch (Exception ex) { Program.Log("reset: " + ex.Message); }
        identityInsert = null; noCount = false; cursors.Clear(); lastIdentity = null;
    }

    // ================================================================ entry points

    public void ExecuteBatch(string sql)
    {
        cancelled = false;
        var f = new Frame();
        // Any error that reaches this catch ends the rest of the batch. SQL Server ends only the
        // failing statement for most run-time errors, such as a constraint violation or a
        // conversion failure, and then goes on with the next statement.
        try { RunText(sql, f); }
        catch (TsqlError e) { Report(e, null); }
        finally { DropTableVars(f); }
    }

    /// <summary>An RPC: sp_executesql or a stored procedure by name.</summary>
    public void ExecuteRpc(string proc, List<RpcParam> ps)
    {
        cancelled = false;
        var top = new Frame();
        int rv = 0;
        var outputs = new List<(int ordinal, RpcParam p, object value)>();
        try
        {
            var name = proc.ToLowerInvariant();
            if (name.Contains('.')) name = name[(name.LastIndexOf('.') + 1)..];
            name = name.Trim('[', ']');
            var args = ps.Select((p, i) => new Arg
            {
                Name = string.IsNullOrEmpty(p.Name) ? null : p.Name,
                Output = p.Output,
                Value = t => ValueAs(p.Value, p.Type, t),
                SetBack = v => outputs.Add((i, p, v))
            }).ToList();
            if (name == "sp_executesql") rv = SpExecuteSql(args, top);
            else rv = CallProcedure(name, args, top, false, proc);
        }
        catch (TsqlError e) { Report(e, null); rv = -6; }
        finally { DropTableVars(top); }
        Writer.ReturnStatus(rv);
        foreach (var (i, p, v) in outputs)
            Writer.ReturnValue(i, p.Name, p.Type.Tds(p.Name), v);
        Writer.Done((ushort)(Writer.HadError ? TdsWriter.DoneError : 0), 0, 0, TdsWriter.TokDoneProc);
    }

    public void TmBegin(string name) => Guard(() => BeginTran());
    public void TmCommit() => Guard(() => CommitTran());
    public void TmRollback() => Guard(() => RollbackTran());
    void Guard(Action a) { try { a(); } catch (TsqlError e) { Report(e, null); } }

    /// <summary>Runs one batch of a db/ script (already parsed); errors go to OnError.</summary>
    public void RunLoaderBatch(TSqlBatch batch, string text)
    {
        var f = new Frame();
        batchText = text;
        try
        {
            foreach (var s in batch.Statements)
            {
                try { ExecStmt(s, f); }
                catch (TsqlError e) { Report(e, s); }
            }
        }
        finally { DropTableVars(f); }
    }

    void Report(TsqlError e, TSqlStatement s)
    {
        Writer.Error(e.Number, e.Severity, e.Message, e.Line, e.Proc);
        if (OnError != null) OnError(e, s == null ? "" : Text(s));
        else Program.Log($"error {e.Number}: {e.Message}");
    }

    string Text(TSqlFragment s) =>
        s.StartOffset >= 0 && s.StartOffset + s.FragmentLength <= batchText.Length ? batchText.Substring(s.StartOffset, s.FragmentLength) : s.ToString();

    static TSqlScript Parse(string sql)
    {
        var parser = new TSql160Parser(true);
        var script = (TSqlScript)parser.Parse(new StringReader(sql), out var errors);
        if (errors.Count > 0)
        {
            var e = errors[0];
            throw new TsqlError(102, e.Message) { Line = e.Line };
        }
        return script;
    }

    void RunText(string sql, Frame f)
    {
        var prev = batchText;
        batchText = sql;
        try
        {
            var script = Parse(sql);
            foreach (var b in script.Batches)
            {
                var flow = ExecList(b.Statements, f);
                if (flow == Flow.Return) break;
            }
        }
        finally { batchText = prev; }
    }

    // ================================================================ statements

    Flow ExecList(IList<TSqlStatement> list, Frame f)
    {
        foreach (var s in list)
        {
            var flow = ExecStmt(s, f);
            if (flow != Flow.Normal) return flow;
        }
        return Flow.Normal;
    }

    Flow ExecStmt(TSqlStatement s, Frame f)
    {
        if (cancelled) throw new TsqlError(0, "Operation cancelled by user.", 10);
        try
        {
            if (Trace) Program.Log($"stmt[{f.Depth}]: {Text(s).Replace('\n', ' ')}");
            return Exec(s, f);
        }
        catch (PostgresException pe) { throw Map(pe, s, f); }
        catch (NpgsqlException ne) when (cancelled) { throw new TsqlError(0, "Operation cancelled by user. " + ne.Message, 10); }
        catch (TsqlError e)
        {
            if (e.Line == 0) e.Line = s.StartLine;
            if (e.Proc == "") e.Proc = f.Proc;
            throw;
        }
    }

    Flow Exec(TSqlStatement s, Frame f)
    {
        switch (s)
        {
            case BeginEndBlockStatement b: return ExecList(b.StatementList.Statements, f);
            case DeclareVariableStatement d:
                foreach (var e in d.Declarations)
                {
                    var t = SqlType.From(e.DataType);
                    f.Vars[e.VariableName.Value] = new Var { Type = t };
                    if (e.Value != null) f.Vars[e.VariableName.Value].Value = Eval(Tr(f).Expr(e.Value), t);
                }
                return Flow.Normal;
            case DeclareTableVariableStatement dt:
            {
                // A table variable is kept as a PostgreSQL temp table. ROLLBACK therefore undoes
                // rows inserted into it, and a table variable declared inside a transaction
                // disappears with that transaction. SQL Server keeps the contents of a table
                // variable through a rollback.
                var name = $"#tv{++tableVarSeq}_{dt.Body.VariableName.Value.TrimStart('@')}".ToLowerInvariant();
                var tr = Tr(f);
                var cols = dt.Body.Definition.ColumnDefinitions.Select(c => tr.ColumnDef(c, null))
                    .Concat(dt.Body.Definition.TableConstraints.Select(k => tr.TableConstraint(k, name)));
                Exec($"CREATE TEMP TABLE {Translator.Q(name)} ({string.Join(", ", cols)})");
                f.TableVars[dt.Body.VariableName.Value] = name;
                return Flow.Normal;
            }
            case SetVariableStatement sv:
            {
                if (sv.Expression == null) throw Unsupported(sv, "SET @variable of this kind");
                var v = GetVar(f, sv.Variable.Name);
                v.Value = Eval(AssignSql(f, sv.Variable.Name, sv.AssignmentKind, Tr(f).Expr(sv.Expression)), null);
                return Flow.Normal;
            }
            case SelectStatement sel: Select(sel, f); return Flow.Normal;
            case InsertStatement ins: Insert(ins, f); return Flow.Normal;
            case UpdateStatement up:
            {
                var sql = Tr(f).Update(up.UpdateSpecification);
                rowCount = Exec(sql);
                Done(f, 0xC5, rowCount, true);
                return Flow.Normal;
            }
            case DeleteStatement del:
            {
                var sql = Tr(f).Delete(del.DeleteSpecification);
                rowCount = Exec(sql);
                Done(f, 0xC4, rowCount, true);
                return Flow.Normal;
            }
            case IfStatement i:
                if (EvalBool(i.Predicate, f)) return ExecStmt(i.ThenStatement, f);
                return i.ElseStatement != null ? ExecStmt(i.ElseStatement, f) : Flow.Normal;
            case WhileStatement w:
                while (EvalBool(w.Predicate, f))
                {
                    var flow = ExecStmt(w.Statement, f);
                    if (flow == Flow.Break) break;
                    if (flow == Flow.Return) return flow;
                }
                return Flow.Normal;
            case BreakStatement: return Flow.Break;
            case ContinueStatement: return Flow.Continue;
            case ReturnStatement r:
                f.ReturnValue = r.Expression == null ? 0 : Convert.ToInt32(Eval(Tr(f).Expr(r.Expression), SqlType.Of("int")) ?? 0);
                return Flow.Return;
            case ExecuteStatement ex: Execute(ex.ExecuteSpecification, f); return Flow.Normal;
            case PrintStatement p: Writer.Info(0, Convert.ToString(Eval(Tr(f).Expr(p.Expression), SqlType.Of("varchar")), CultureInfo.InvariantCulture) ?? ""); return Flow.Normal;
            case RaiseErrorStatement re: RaiseError(re, f); return Flow.Normal;
            case ThrowStatement th:
                if (th.ErrorNumber == null) throw f.LastError ?? new TsqlError(10704, "To rethrow an error, a THROW statement must be used inside a CATCH block.");
                throw new TsqlError(Convert.ToInt32(Eval(Tr(f).Expr(th.ErrorNumber), SqlType.Of("int"))),
                    Convert.ToString(Eval(Tr(f).Expr(th.Message), SqlType.Of("varchar")), CultureInfo.InvariantCulture));
            case TryCatchStatement tc:
                try
                {
                    f.TryDepth++;
                    var flow = ExecList(tc.TryStatements.Statements, f);
                    f.TryDepth--;
                    return flow;
                }
                catch (TsqlError e)
                {
                    f.TryDepth--;
                    f.LastError = e;
                    if (tranCount > 0) { /* the failed statement was undone by its savepoint */ }
                    return ExecList(tc.CatchStatements.Statements, f);
                }
            case PredicateSetStatement ps:
                // Only NOCOUNT has an effect. Other predicate SET options, such as ANSI_NULLS or
                // QUOTED_IDENTIFIER, are accepted and change nothing, whereas SQL Server applies
                // them to the session.
                if ((ps.Options & SetOptions.NoCount) != 0) noCount = ps.IsOn;
                return Flow.Normal;
            case SetCommandStatement sc:
                // Only SET DATEFORMAT is acted on. Other general SET commands, such as SET
                // DATEFIRST or SET LANGUAGE, are accepted and ignored, so @@DATEFIRST and
                // @@LANGUAGE keep their fixed values. SQL Server changes both.
                foreach (var c in sc.Commands)
                    if (c is GeneralSetCommand g && g.CommandType == GeneralSetCommandType.DateFormat)
                    {
                        var fmt = (g.Parameter switch { StringLiteral sl => sl.Value, IdentifierLiteral il => il.Value, VariableReference vr => Convert.ToString(GetVar(f, vr.Name).Value), _ => "mdy" }).ToLowerInvariant();
                        // PostgreSQL's DateStyle knows only three field orders, so dym is read as
                        // DMY and ydm as YMD, and anything else falls back to MDY. SQL Server
                        // keeps all six DATEFORMAT orders apart.
                        var style = fmt switch { "dmy" or "dym" => "DMY", "ymd" or "ydm" => "YMD", _ => "MDY" };
                        Exec($"SET DateStyle = 'ISO, {style}'");
                    }
                return Flow.Normal;
            // The isolation level is accepted and ignored, so statements keep running at the
            // connection's PostgreSQL level. SQL Server switches the session to the requested
            // level.
            case SetTransactionIsolationLevelStatement: return Flow.Normal;
            case SetIdentityInsertStatement si:
            {
                var t = Translator.PgTableName(si.Table);
                if (cat.Get(pg, t) == null) throw new TsqlError(208, $"Invalid object name '{si.Table.BaseIdentifier.Value}'.");
                // Turning IDENTITY_INSERT on for a second table just moves the setting to that
                // table. SQL Server allows it on for only one table per session and reports an
                // error while another table still has it on.
                if (si.IsOn) identityInsert = t;
                else if (identityInsert == t) identityInsert = null;
                return Flow.Normal;
            }
            case BeginTransactionStatement: BeginTran(); return Flow.Normal;
            case CommitTransactionStatement: CommitTran(); return Flow.Normal;
            case RollbackTransactionStatement rb: RollbackTran(rb.Name?.Value); return Flow.Normal;
            case SaveTransactionStatement sv:
                if (tranCount == 0) throw new TsqlError(628, "Cannot issue SAVE TRANSACTION when there is no active transaction.");
                Exec("SAVEPOINT " + Translator.Q("sp_" + sv.Name.Value));
                savepoints.Add(sv.Name.Value);
                return Flow.Normal;
            case DeclareCursorStatement dc:
                cursors[dc.Name.Value] = new Cursor { Query = dc.CursorDefinition.Select.QueryExpression };
                return Flow.Normal;
            case OpenCursorStatement oc:
            {
                var c = GetCursor(oc.Cursor);
                var sql = Tr(f).Query(c.Query, null, null, false);
                c.Rows = Rows(sql, out _); c.Pos = 0;
                return Flow.Normal;
            }
            case FetchCursorStatement fc:
            {
                var c = GetCursor(fc.Cursor);
                if (c.Rows == null) throw new TsqlError(16917, $"Cursor is not open.");
                var orient = fc.FetchType?.Orientation ?? FetchOrientation.None;
                // Only NEXT is served here. SQL Server also fetches PRIOR, FIRST, LAST, ABSOLUTE
                // and RELATIVE from scrollable cursors.
                if (orient is not (FetchOrientation.Next or FetchOrientation.None)) throw Unsupported(fc, "FETCH " + orient);
                if (c.Pos >= c.Rows.Count) { fetchStatus = -1; return Flow.Normal; }
                var row = c.Rows[c.Pos++];
                fetchStatus = 0;
                for (int i = 0; i < fc.IntoVariables.Count && i < row.Length; i++)
                {
                    var v = GetVar(f, fc.IntoVariables[i].Name);
                    v.Value = Coerce(row[i], v.Type);
                }
                return Flow.Normal;
            }
            case CloseCursorStatement cc: GetCursor(cc.Cursor).Rows = null; return Flow.Normal;
            case DeallocateCursorStatement dc: cursors.Remove(dc.Cursor.Name.Value); return Flow.Normal;
            case UseStatement u:
                // Only the session's own database name is accepted, and any other name gives error
                // 911. SQL Server would switch to any database that exists.
                if (!string.Equals(u.DatabaseName.Value, Database, StringComparison.OrdinalIgnoreCase))
                    throw new TsqlError(911, $"Database '{u.DatabaseName.Value}' does not exist. Make sure that the name is entered correctly.");
                return Flow.Normal;
            case CreateTableStatement ct: CreateTable(ct, f); return Flow.Normal;
            case DropTableStatement dt:
                foreach (var o in dt.Objects)
                {
                    var t = Translator.PgTableName(o);
                    if (cat.Get(pg, t) == null)
                    {
                        if (dt.IsIfExists) continue;
                        throw new TsqlError(3701, $"Cannot drop the table '{o.BaseIdentifier.Value}', because it does not exist or you do not have permission.");
                    }
                    Exec($"DROP TABLE {Translator.Q(t)}");
                    Exec($"DELETE FROM tsql.columns WHERE tbl = {Translator.Str(t)}; DELETE FROM tsql.tables WHERE tbl = {Translator.Str(t)}");
                    cat.Invalidate(t);
                    if (identityInsert == t) identityInsert = null;
                }
                return Flow.Normal;
            case TruncateTableStatement tt:
                Exec($"TRUNCATE TABLE {Tr(f).TableRef(tt.TableName)} RESTART IDENTITY");
                return Flow.Normal;
            case AlterTableAddTableElementStatement at: AlterTableAdd(at, f); return Flow.Normal;
            case AlterTableDropTableElementStatement ad:
            {
                var t = Translator.PgTableName(ad.SchemaObjectName);
                foreach (var el in ad.AlterTableDropTableElements)
                {
                    var what = el.TableElementType == TableElementType.Column ? "COLUMN" : "CONSTRAINT";
                    Exec($"ALTER TABLE {Translator.Q(t)} DROP {what} {(el.IsIfExists ? "IF EXISTS " : "")}{Translator.Q(el.Name.Value)}");
                    if (what == "COLUMN") Exec($"DELETE FROM tsql.columns WHERE tbl = {Translator.Str(t)} AND col = {Translator.Str(el.Name.Value.ToLowerInvariant())}");
                }
                cat.Invalidate(t);
                return Flow.Normal;
            }
            // Disabling a constraint check has no effect, so PostgreSQL keeps enforcing the
            // constraint. SQL Server stops checking a constraint after NOCHECK CONSTRAINT.
            case AlterTableConstraintModificationStatement: return Flow.Normal; // NOCHECK / CHECK CONSTRAINT
            case CreateIndexStatement ci:
            {
                var t = Translator.PgTableName(ci.OnName);
                var cols = string.Join(", ", ci.Columns.Select(c => Translator.Q(c.Column.MultiPartIdentifier.Identifiers[^1].Value) + (c.SortOrder == SortOrder.Descending ? " DESC" : "")));
                // The index is named table_index, so its name differs from the one written in
                // T-SQL. CLUSTERED/NONCLUSTERED, INCLUDE columns and a filter predicate are not
                // carried over, while SQL Server honours all of them.
                Exec($"CREATE {(ci.Unique ? "UNIQUE " : "")}INDEX {Translator.Q(t + "_" + ci.Name.Value)} ON {Translator.Q(t)} ({cols})");
                return Flow.Normal;
            }
            case DropIndexStatement di:
                foreach (var c in di.DropIndexClauses)
                {
                    string t, n;
                    if (c is DropIndexClause d) { t = Translator.PgTableName(d.Object); n = d.Index.Value; }
                    else if (c is BackwardsCompatibleDropIndexClause bc) { t = bc.Index.BaseIdentifier.Value; n = bc.Index.ChildIdentifier.Value; }
                    else throw Unsupported(di);
                    Exec($"DROP INDEX {(di.IsIfExists ? "IF EXISTS " : "")}{Translator.Q(t.ToLowerInvariant() + "_" + n)}");
                }
                return Flow.Normal;
            case CreateViewStatement cv: CreateView(cv.SchemaObjectName, cv.SelectStatement, f, false); return Flow.Normal;
            // ALTER VIEW drops any view of that name and then creates it, so it also succeeds when
            // no such view exists. SQL Server rejects ALTER VIEW on a missing view as an invalid
            // object name.
            case AlterViewStatement av: CreateView(av.SchemaObjectName, av.SelectStatement, f, true); return Flow.Normal;
            case CreateOrAlterViewStatement cav: CreateView(cav.SchemaObjectName, cav.SelectStatement, f, true); return Flow.Normal;
            case DropViewStatement dv:
                foreach (var o in dv.Objects)
                {
                    var t = Translator.PgTableName(o);
                    Exec($"DROP VIEW {(dv.IsIfExists ? "IF EXISTS " : "")}{Translator.Q(t)}");
                    Exec($"DELETE FROM tsql.columns WHERE tbl = {Translator.Str(t)}; DELETE FROM tsql.tables WHERE tbl = {Translator.Str(t)}");
                    cat.Invalidate(t);
                }
                return Flow.Normal;
            case ProcedureStatementBody pb when pb is CreateProcedureStatement or AlterProcedureStatement or CreateOrAlterProcedureStatement:
                StoreProcedure(pb); return Flow.Normal;
            case DropProcedureStatement dp:
                foreach (var o in dp.Objects)
                {
                    var n = Translator.PgTableName(o);
                    if (Exec($"DELETE FROM tsql.procedures WHERE name = {Translator.Str(n)}") == 0 && !dp.IsIfExists)
                        throw new TsqlError(3701, $"Cannot drop the procedure '{o.BaseIdentifier.Value}', because it does not exist or you do not have permission.");
                    procCache.TryRemove(n, out _);
                }
                return Flow.Normal;
            case FunctionStatementBody fb when fb is CreateFunctionStatement or AlterFunctionStatement or CreateOrAlterFunctionStatement:
                CreateFunction(fb); return Flow.Normal;
            case DropFunctionStatement df:
                foreach (var o in df.Objects)
                {
                    var n = Translator.PgTableName(o);
                    Exec($"DROP FUNCTION {(df.IsIfExists ? "IF EXISTS " : "")}{Translator.Q(n)}");
                    Exec($"DELETE FROM tsql.functions WHERE name = {Translator.Str(n)}");
                }
                return Flow.Normal;
        }
        throw Unsupported(s);
    }

    static TsqlError Unsupported(TSqlFragment f, string what = null) =>
        new(50000, $"SQL Server stand-in does not support {what ?? f.GetType().Name.Replace("Statement", " statement")} (line {f.StartLine}).");

    Cursor GetCursor(CursorId id) =>
        cursors.TryGetValue(id.Name.Value, out var c) ? c : throw new TsqlError(16916, $"A cursor with the name '{id.Name.Value}' does not exist.");

    Var GetVar(Frame f, string name) =>
        f.Vars.TryGetValue(name, out var v) ? v : throw new TsqlError(137, $"Must declare the scalar variable \"{name}\".");

    // ================================================================ translation context

    Translator Tr(Frame f) => new()
    {
        Table = n => cat.Get(pg, n),
        Var = n => { var v = GetVar(f, n); return v.Type.Literal(v.Value); },
        Global = n => Global(n, f),
        TableVar = n => f.TableVars.TryGetValue(n, out var t) ? Translator.Q(t) : throw new TsqlError(1087, $"Must declare the table variable \"{n}\"."),
        Assign = (v, k, x, i) => AssignSql(f, v, k, x)
    };

    string Global(string n, Frame f) => n switch
    {
        "@@IDENTITY" => lastIdentity == null ? "NULL::numeric(38,0)" : $"CAST({lastIdentity.Value.ToString(CultureInfo.InvariantCulture)} AS numeric(38,0))",
        "@@ROWCOUNT" => rowCount.ToString(CultureInfo.InvariantCulture),
        "@@FETCH_STATUS" => $"({fetchStatus})",
        "@@TRANCOUNT" => tranCount.ToString(CultureInfo.InvariantCulture),
        "@@ERROR" => "0",
        "@@SPID" => "51",
        "@@VERSION" => "'Microsoft SQL Server 2008 (SQL Server stand-in for COVES on PostgreSQL)'",
        "@@SERVERNAME" => "'COVES-SQL'",
        "@@LANGUAGE" => "'us_english'",
        "@@DATEFIRST" => "7",
        "ERROR_MESSAGE" => f.LastError == null ? "NULL" : Translator.Str(f.LastError.Message),
        "ERROR_NUMBER" => f.LastError == null ? "NULL::int" : f.LastError.Number.ToString(CultureInfo.InvariantCulture),
        _ => throw new TsqlError(137, $"Must declare the scalar variable \"{n}\".")
    };

    /// <summary>The value assigned by SET @v (op)= x / SELECT @v = x, cast to the variable's type.</summary>
    string AssignSql(Frame f, string name, AssignmentKind kind, string x)
    {
        var v = GetVar(f, name);
        var cur = v.Type.Literal(v.Value);
        // Only =, +=, -=, *= and /= are handled here. The %= operator and the bitwise &=, |= and
        // ^= give error 50000, while SQL Server supports them.
        x = kind switch
        {
            AssignmentKind.Equals => x,
            AssignmentKind.AddEquals => $"{cur} + ({x})",
            AssignmentKind.SubtractEquals => $"{cur} - ({x})",
            AssignmentKind.MultiplyEquals => $"{cur} * ({x})",
            AssignmentKind.DivideEquals => $"{cur} / ({x})",
            _ => throw new TsqlError(50000, "SQL Server stand-in does not support assignment " + kind)
        };
        return $"CAST(({x}) AS {v.Type.Pg})";
    }

    // ================================================================ PostgreSQL access

    NpgsqlCommand Cmd(string sql)
    {
        if (Trace) Program.Log("  pg: " + sql);
        var c = new NpgsqlCommand(sql, pg) { CommandTimeout = 0 };
        running = c;
        return c;
    }

    /// <summary>Inside a transaction each statement gets a savepoint, so that a failing one leaves the
    /// transaction usable, as in SQL Server.</summary>
    T Guarded<T>(Func<T> run)
    {
        if (tranCount == 0) return run();
        using (var sp = new NpgsqlCommand("SAVEPOINT tsql_stmt", pg)) sp.ExecuteNonQuery();
        try
        {
            var r = run();
            using (var rel = new NpgsqlCommand("RELEASE SAVEPOINT tsql_stmt", pg)) rel.ExecuteNonQuery();
            return r;
        }
        catch (PostgresException)
        {
            using (var rb = new NpgsqlCommand("ROLLBACK TO SAVEPOINT tsql_stmt", pg)) rb.ExecuteNonQuery();
            throw;
        }
    }

    int Exec(string sql) => Guarded(() => { using var c = Cmd(sql); return c.ExecuteNonQuery(); });

    List<object[]> Rows(string sql, out List<(string name, Type type, string pgType, uint tableOid, int attnum, int? prec, int? scale)> schema)
    {
        List<(string, Type, string, uint, int, int?, int?)> sch = null;
        var rows = Guarded(() =>
        {
            using var c = Cmd(sql);
            using var r = c.ExecuteReader();
            var list = new List<object[]>();
            var cs = r.GetColumnSchema();
            sch = cs.Select((col, i) => (r.GetName(i), r.GetFieldType(i), r.GetDataTypeName(i), col.TableOID, (int)(col.ColumnAttributeNumber ?? 0),
                col.NumericPrecision, col.NumericScale)).ToList();
            while (r.Read())
            {
                var row = new object[r.FieldCount];
                for (int i = 0; i < row.Length; i++) row[i] = r.IsDBNull(i) ? null : ReadValue(r, i);
                list.Add(row);
            }
            return list;
        });
        schema = sch;
        return rows;
    }

    static object ReadValue(NpgsqlDataReader r, int i)
    {
        try { return r.GetValue(i); }
        catch (InvalidCastException) { return r.GetFieldValue<string>(i); }
        catch (OverflowException) { return r.GetFieldValue<double>(i); }
    }

    /// <summary>Evaluates a SQL expression; with a type, cast to it.</summary>
    object Eval(string sql, SqlType t)
    {
        var q = t == null ? $"SELECT {sql}" : $"SELECT CAST(({sql}) AS {t.Pg})";
        var rows = Rows(q, out _);
        return rows.Count == 0 ? null : rows[0][0];
    }

    bool EvalBool(BooleanExpression b, Frame f)
    {
        var v = Eval($"CASE WHEN {Tr(f).Bool(b)} THEN 1 ELSE 0 END", null);
        return Convert.ToInt32(v) == 1;
    }

    /// <summary>A client value of one type as a value of another (through PostgreSQL, which applies DATEFORMAT).</summary>
    object ValueAs(object v, SqlType from, SqlType to)
    {
        if (v == null) return null;
        if (from.Name == to.Name && (!to.IsString || to.Size < 0 || Convert.ToString(v)!.Length <= to.Size)) return v;
        return Eval(from.Literal(v), to);
    }

    static object Coerce(object v, SqlType t)
    {
        if (v == null) return null;
        var inv = CultureInfo.InvariantCulture;
        return t.Name switch
        {
            "int" or "bigint" or "smallint" or "tinyint" => Convert.ToInt64(v is bool b ? (b ? 1 : 0) : v, inv),
            "bit" => v is bool bb ? bb : Convert.ToInt64(v, inv) != 0,
            "decimal" or "money" or "smallmoney" => Convert.ToDecimal(v, inv),
            "float" or "real" => Convert.ToDouble(v, inv),
            "datetime" or "smalldatetime" or "date" => v is DateTime ? v : Convert.ToDateTime(v, inv),
            "char" or "varchar" => v is DateTime dt ? dt.ToString("yyyy-MM-dd HH:mm:ss.fff", inv) : Convert.ToString(v, inv),
            _ => v
        };
    }

    TsqlError Map(PostgresException pe, TSqlStatement s, Frame f)
    {
        Program.Log($"pg error {pe.SqlState}: {pe.MessageText} | statement: {Text(s).Replace('\n', ' ')} | sql: {pe.BatchCommand?.CommandText}");
        string m = pe.MessageText;
        Match x;
        // Every duplicate key maps to 2627, which SQL Server uses for PRIMARY KEY and UNIQUE
        // constraints; a unique index it reports as 2601. Conversion, overflow and unlisted errors
        // carry PostgreSQL's message text, and unlisted ones become number 50000, unlike SQL
        // Server's own numbers and wording.
        TsqlError e = pe.SqlState switch
        {
            "42P01" when (x = Regex.Match(m, "relation \"([^\"]+)\"")).Success => new(208, $"Invalid object name '{AsWritten(s, x.Groups[1].Value)}'."),
            "42703" when (x = Regex.Match(m, "column \"?([^\" ]+)\"? ")).Success => new(207, $"Invalid column name '{AsWritten(s, x.Groups[1].Value.Split('.')[^1])}'."),
            "42883" when (x = Regex.Match(m, "^function ([^(]+)\\(")).Success => new(4121, $"Cannot find either column \"dbo\" or the user-defined function or aggregate \"dbo.{x.Groups[1].Value.Trim('"')}\", or the name is ambiguous."),
            "23505" => new(2627, $"Violation of PRIMARY KEY or UNIQUE KEY constraint '{pe.ConstraintName}'. Cannot insert duplicate key in object 'dbo.{OrigTable(pe.TableName)}'. {pe.Detail}"),
            "23502" => new(515, $"Cannot insert the value NULL into column '{AsWritten(s, pe.ColumnName ?? "")}', table '{Database}.dbo.{OrigTable(pe.TableName)}'; column does not allow nulls. {(s is UpdateStatement ? "UPDATE" : "INSERT")} fails."),
            "23503" => new(547, $"The statement conflicted with the FOREIGN KEY constraint \"{pe.ConstraintName}\". {pe.Detail}"),
            "23514" => new(547, $"The statement conflicted with the CHECK constraint \"{pe.ConstraintName}\"."),
            "22001" => new(8152, "String or binary data would be truncated."),
            "22012" => new(8134, "Divide by zero error encountered."),
            "22003" => new(8115, "Arithmetic overflow error converting expression to data type. " + m),
            "22P02" or "22007" or "22008" => new(m.Contains("date") || m.Contains("time") ? 241 : 245, "Conversion failed: " + m),
            "21000" => new(512, "Subquery returned more than 1 value. This is not permitted when the subquery follows =, !=, <, <= , >, >= or when the subquery is used as an expression."),
            "42P07" => new(2714, $"There is already an object named '{Regex.Match(m, "\"([^\"]+)\"").Groups[1].Value}' in the database."),
            "57014" => new(0, "Operation cancelled by user.", 10),
            _ => new(50000, m)
        };
        e.Line = s.StartLine;
        e.Proc = f.Proc;
        return e;
    }

    /// <summary>A name as the statement spelled it (PostgreSQL reports it lower-case).</summary>
    string AsWritten(TSqlStatement s, string name)
    {
        var m = Regex.Match(Text(s), @"(?<![\w@#])" + Regex.Escape(name) + @"(?!\w)", RegexOptions.IgnoreCase);
        return m.Success ? m.Value : name;
    }

    string OrigTable(string t)
    {
        if (t == null) return "";
        try { return Eval($"(SELECT orig FROM tsql.tables WHERE tbl = {Translator.Str(t)})", null) as string ?? t; }
        catch { return t; }
    }

    // ================================================================ results

    void Done(Frame f, ushort curCmd, long count, bool hasCount)
    {
        var status = hasCount && !noCount ? TdsWriter.DoneCount : (ushort)0;
        Writer.Done(status, curCmd, count, f.Depth == 0 ? TdsWriter.TokDone : TdsWriter.TokDoneInProc);
    }

    void SendRows(string sql, List<OutCol> cols, Frame f)
    {
        var rows = Rows(sql, out var schema);
        if (captureRows != null) { captureRows.AddRange(rows); rowCount = rows.Count; return; }
        var tds = new List<TdsColumn>();
        var names = Names(cols, schema.Select(s => s.name).ToList());
        for (int i = 0; i < schema.Count; i++)
        {
            var (pgName, type, pgType, oid, attnum, prec, scale) = schema[i];
            var domain = oid != 0 && attnum > 0 ? cat.Domain(pg, oid, attnum) : "";
            var c = new TdsColumn { Name = names[i] };
            var ut = Nullable.GetUnderlyingType(type) ?? type;
            // The TDS type is chosen from the .NET type of the PostgreSQL value, so every text
            // column goes out as nvarchar (ntext past 4000 characters) and dates as datetime. SQL
            // Server would describe a varchar, char or date column by its declared type and
            // length.
            if (domain == "bit") c.Kind = TdsKind.Bit;
            else if (domain == "tinyint") c.Kind = TdsKind.Int1;
            else if (domain is "money" or "smallmoney") c.Kind = TdsKind.Money;
            else if (ut == typeof(short)) c.Kind = TdsKind.Int2;
            else if (ut == typeof(int)) c.Kind = TdsKind.Int4;
            else if (ut == typeof(long)) c.Kind = TdsKind.Int8;
            else if (ut == typeof(bool)) c.Kind = TdsKind.Bit;
            else if (ut == typeof(double)) c.Kind = TdsKind.Float8;
            else if (ut == typeof(float)) c.Kind = TdsKind.Float4;
            else if (ut == typeof(decimal))
            {
                c.Kind = TdsKind.Decimal;
                // When PostgreSQL gives no precision, the column is sent as precision 38 with the
                // largest scale found in the rows. For example, the values 1.5 and 2.25 give
                // decimal(38,2). SQL Server sends the precision and scale derived from the
                // expression.
                if (scale != null && prec != null && prec > 0) { c.Precision = (byte)Math.Min(38, prec.Value); c.Scale = (byte)scale.Value; }
                else
                {
                    int sc = 0;
                    foreach (var r in rows) if (r[i] is decimal d) sc = Math.Max(sc, (decimal.GetBits(d)[3] >> 16) & 0xFF);
                    c.Precision = 38; c.Scale = (byte)sc;
                }
            }
            else if (ut == typeof(DateTime) || ut == typeof(DateOnly) || ut == typeof(DateTimeOffset)) c.Kind = TdsKind.DateTime;
            else if (ut == typeof(Guid)) c.Kind = TdsKind.Guid;
            else if (ut == typeof(byte[])) c.Kind = TdsKind.VarBinary;
            else
            {
                c.Kind = TdsKind.NVarChar;
                foreach (var r in rows)
                    if (r[i] != null && Convert.ToString(r[i], CultureInfo.InvariantCulture)!.Length > 4000) { c.Kind = TdsKind.NText; break; }
            }
            tds.Add(c);
        }
        Writer.Result(tds, rows);
        rowCount = rows.Count;
        Done(f, 0xC1, rows.Count, true);
    }

    /// <summary>Result column names: as the query wrote them; a '*' the catalog did not expand takes PostgreSQL's names.</summary>
    static List<string> Names(List<OutCol> cols, List<string> pgNames)
    {
        if (cols == null || cols.Count == 0) return pgNames;
        int stars = cols.Count(c => c.Star);
        int fixedCount = cols.Count - stars;
        if (stars == 0 && fixedCount != pgNames.Count) return pgNames;
        if (stars > 1) return pgNames;
        var names = new List<string>();
        int k = 0;
        foreach (var c in cols)
        {
            if (!c.Star) { names.Add(c.Name); k++; }
            else { int n = pgNames.Count - fixedCount; for (int j = 0; j < n; j++) names.Add(pgNames[k++]); }
        }
        return names.Count == pgNames.Count ? names : pgNames;
    }

    // ================================================================ SELECT / INSERT

    void Select(SelectStatement sel, Frame f)
    {
        var tr = Tr(f);
        var with = "";
        if (sel.WithCtesAndXmlNamespaces != null)
        {
            // SELECT ... INTO combined with a WITH clause is rejected here, though SQL Server
            // accepts it.
            if (sel.Into != null) throw Unsupported(sel, "SELECT INTO with WITH");
            with = "WITH " + string.Join(", ", sel.WithCtesAndXmlNamespaces.CommonTableExpressions.Select(c =>
                Translator.Q(c.ExpressionName.Value) + (c.Columns.Count > 0 ? " (" + string.Join(", ", c.Columns.Select(x => Translator.Q(x.Value))) + ")" : "")
                + " AS (" + tr.Query(c.QueryExpression, null, null, false) + ")")) + " ";
        }
        if (sel.Into != null)
        {
            var cols = new List<OutCol>();
            var q = tr.Query(sel.QueryExpression, cols, null, true);
            var t = Translator.PgTableName(sel.Into);
            var temp = t.StartsWith('#');
            rowCount = Exec($"CREATE {(temp ? "TEMP " : "")}TABLE {Translator.Q(t)} AS {q}");
            if (!temp) RecordTable(t, sel.Into.BaseIdentifier.Value, cols.Where(c => !c.Star).Select(c => c.Name));
            cat.Invalidate(t);
            Done(f, 0xC1, rowCount, true);
            return;
        }
        var assign = new List<(string var, AssignmentKind kind)>();
        var outCols = new List<OutCol>();
        var sql = with + tr.Query(sel.QueryExpression, outCols, assign, false, true);
        if (assign.Count > 0)
        {
            var rows = Rows(sql, out _);
            rowCount = rows.Count;
            if (rows.Count > 0)
            {
                var last = rows[^1];
                for (int i = 0; i < assign.Count; i++) GetVar(f, assign[i].var).Value = last[i];
            }
            return;
        }
        SendRows(sql, outCols, f);
    }

    void Insert(InsertStatement ins, Frame f)
    {
        var spec = ins.InsertSpecification;
        if (spec.InsertSource is ExecuteInsertSource eis)
        {
            InsertExec(spec, eis, f);
            return;
        }
        var sql = Tr(f).Insert(spec, out var table, out var explicitIdentity);
        var info = cat.Get(pg, table);
        if (explicitIdentity && identityInsert != table)
            throw new TsqlError(544, $"Cannot insert explicit value for identity column in table '{OrigTable(table)}' when IDENTITY_INSERT is set to OFF.");
        if (!explicitIdentity && identityInsert == table && info?.Identity != null)
            throw new TsqlError(545, $"Explicit value must be specified for identity column in table '{OrigTable(table)}' either when IDENTITY_INSERT is set to ON or when a replication user is inserting into a NOT FOR REPLICATION identity column.");
        if (info?.Identity != null)
        {
            var rows = Rows(sql, out _);
            rowCount = rows.Count;
            if (rows.Count > 0 && rows[^1][0] != null) lastIdentity = Convert.ToDecimal(rows[^1][0]);
            if (explicitIdentity)
            {
                var id = info.Identity.Name;
                Exec($@"SELECT setval(s, m) FROM (SELECT pg_get_serial_sequence({Translator.Str(Translator.Q(table))}, {Translator.Str(id)}) AS s,
                        (SELECT max({Translator.Q(id)}) FROM {Translator.Q(table)}) AS m) x
                        WHERE m IS NOT NULL AND m >= COALESCE(pg_sequence_last_value(s::regclass), (SELECT seqstart - 1 FROM pg_sequence WHERE seqrelid = s::regclass))");
            }
        }
        else rowCount = Exec(sql);
        Done(f, 0xC3, rowCount, true);
    }

    /// <summary>INSERT INTO t (cols) EXEC proc: the procedure's result rows are inserted.</summary>
    void InsertExec(InsertSpecification spec, ExecuteInsertSource eis, Frame f)
    {
        var saved = Writer;
        var capture = new TdsWriter(null);
        Writer = capture;
        var captured = new List<object[]>();
        captureRows = captured;
        try { Execute(eis.Execute, f); }
        finally { Writer = saved; captureRows = null; }
        var tr = Tr(f);
        var table = Translator.TargetTable(spec.Target) ?? throw Unsupported(spec.Target);
        var info = cat.Get(pg, table) ?? throw new TsqlError(208, $"Invalid object name '{table}'.");
        var cols = spec.Columns.Count > 0 ? spec.Columns.Select(c => c.MultiPartIdentifier.Identifiers[^1].Value.ToLowerInvariant()).ToList()
            : info.Cols.Where(c => !c.Identity).Select(c => c.Name).ToList();
        int n = 0;
        foreach (var row in captured)
        {
            var vals = row.Select(v => v == null ? "NULL" : v switch
            {
                DateTime d => $"'{d:yyyy-MM-dd HH:mm:ss.fff}'::timestamp",
                string s => Translator.Str(s),
                bool b => b ? "1" : "0",
                IFormattable x => $"'{x.ToString(null, CultureInfo.InvariantCulture)}'",
                _ => Translator.Str(v.ToString()!)
            });
            n += Exec($"INSERT INTO {Translator.Q(table)} ({string.Join(", ", cols.Select(Translator.Q))}) VALUES ({string.Join(", ", vals)})");
        }
        rowCount = n;
        Done(f, 0xC3, n, true);
    }
    List<object[]> captureRows;

    // ================================================================ EXEC and procedures

    void Execute(ExecuteSpecification spec, Frame f)
    {
        switch (spec.ExecutableEntity)
        {
            case ExecutableProcedureReference pr:
            {
                if (pr.ProcedureReference.ProcedureVariable != null) throw Unsupported(pr, "EXEC @procedure_variable");
                var name = Translator.PgTableName(pr.ProcedureReference.ProcedureReference.Name);
                var tr = Tr(f);
                var args = pr.Parameters.Select(p => new Arg
                {
                    Name = p.Variable?.Name,
                    Output = p.IsOutput,
                    IsDefault = p.ParameterValue is DefaultLiteral,
                    Value = t => p.ParameterValue is DefaultLiteral ? null : Eval(tr.Expr(p.ParameterValue), t),
                    SetBack = p.IsOutput && p.ParameterValue is VariableReference vr ? v => GetVar(f, vr.Name).Value = v : null
                }).ToList();
                int rv = name == "sp_executesql" ? SpExecuteSql(args, f) : CallProcedure(name, args, f, true, pr.ProcedureReference.ProcedureReference.Name.BaseIdentifier.Value);
                if (spec.Variable != null) GetVar(f, spec.Variable.Name).Value = rv;
                return;
            }
            case ExecutableStringList sl:
            {
                var sb = new StringBuilder();
                foreach (var s in sl.Strings)
                    sb.Append(s is StringLiteral lit ? lit.Value : Convert.ToString(GetVar(f, ((VariableReference)s).Name).Value, CultureInfo.InvariantCulture));
                var inner = new Frame { Depth = f.Depth + 1, Proc = f.Proc };
                try { RunText(sb.ToString(), inner); }
                finally { DropTableVars(inner); }
                return;
            }
        }
        throw Unsupported(spec.ExecutableEntity);
    }

    /// <summary>sp_executesql @stmt, @params, @p1 = ..., as RPC or EXEC.</summary>
    int SpExecuteSql(List<Arg> args, Frame caller)
    {
        if (args.Count == 0) throw new TsqlError(201, "Procedure or function 'sp_executesql' expects parameter '@statement', which was not supplied.");
        var stmt = Convert.ToString(args[0].Value(new SqlType("varchar", -1)), CultureInfo.InvariantCulture) ?? "";
        var inner = new Frame { Depth = caller.Depth + 1, Proc = caller.Proc };
        var rest = args.Skip(1).ToList();
        if (rest.Count > 0 && (rest[0].Name == null || rest[0].Name.Equals("@params", StringComparison.OrdinalIgnoreCase)))
        {
            var decl = Convert.ToString(rest[0].Value(new SqlType("varchar", -1)), CultureInfo.InvariantCulture) ?? "";
            rest.RemoveAt(0);
            if (decl.Trim().Length > 0)
            {
                var ps = ParseParams(decl);
                BindParams(ps, rest, inner, "sp_executesql");
            }
        }
        try { RunText(stmt, inner); }
        finally { DropTableVars(inner); }
        CopyOutputs(inner);
        return 0;
    }

    static IList<ProcedureParameter> ParseParams(string decl)
    {
        var script = Parse("CREATE PROCEDURE p " + decl + " AS RETURN");
        return ((CreateProcedureStatement)script.Batches[0].Statements[0]).Parameters;
    }

    readonly List<(Var v, Action<object> back)> pendingOutputs = new();

    void BindParams(IList<ProcedureParameter> ps, List<Arg> args, Frame callee, string procName)
    {
        int pos = 0;
        var named = args.Where(a => a.Name != null).ToDictionary(a => a.Name, StringComparer.OrdinalIgnoreCase);
        var positional = args.Where(a => a.Name == null).ToList();
        foreach (var p in ps)
        {
            var t = SqlType.From(p.DataType);
            var v = new Var { Type = t };
            callee.Vars[p.VariableName.Value] = v;
            Arg a = named.TryGetValue(p.VariableName.Value, out var na) ? na : pos < positional.Count ? positional[pos++] : null;
            if (a == null || a.IsDefault)
            {
                if (p.Value == null) throw new TsqlError(201, $"Procedure or function '{procName}' expects parameter '{p.VariableName.Value}', which was not supplied.");
                v.Value = Eval(Tr(callee).Expr(p.Value), t);
            }
            else v.Value = a.Value(t);
            if (a != null && a.Output && p.Modifier == ParameterModifier.Output && a.SetBack != null) pendingOutputs.Add((v, a.SetBack));
        }
        foreach (var a in named.Values)
            if (!ps.Any(p => p.VariableName.Value.Equals(a.Name, StringComparison.OrdinalIgnoreCase)))
                throw new TsqlError(8145, $"{a.Name} is not a parameter for procedure {procName}.");
    }

    void CopyOutputs(Frame callee)
    {
        foreach (var (v, back) in pendingOutputs.ToList())
            if (callee.Vars.Values.Contains(v)) { back(v.Value); pendingOutputs.Remove((v, back)); }
    }

    int CallProcedure(string name, List<Arg> args, Frame caller, bool fromBatch, string written)
    {
        var body = LoadProcedure(name, written);
        var callee = new Frame { Depth = caller.Depth + 1, Proc = body.ProcedureReference.Name.BaseIdentifier.Value };
        var savedText = batchText;
        try
        {
            batchText = procCache[name].text;
            BindParams(body.Parameters, args, callee, callee.Proc);
            ExecList(body.StatementList?.Statements ?? new List<TSqlStatement>(), callee);
        }
        finally { batchText = savedText; DropTableVars(callee); }
        CopyOutputs(callee);
        if (fromBatch && caller.Depth == 0)
        {
            Writer.ReturnStatus(callee.ReturnValue);
            Writer.Done(0, 0xE0, 0, TdsWriter.TokDoneProc);
        }
        return callee.ReturnValue;
    }

    ProcedureStatementBody LoadProcedure(string name, string written)
    {
        var def = Eval($"(SELECT definition FROM tsql.procedures WHERE name = {Translator.Str(name)})", null) as string
            ?? throw new TsqlError(2812, $"Could not find stored procedure '{written}'.");
        if (procCache.TryGetValue(name, out var c) && c.text == def) return c.body;
        var script = Parse(def);
        var body = script.Batches.SelectMany(b => b.Statements).OfType<ProcedureStatementBody>().First();
        procCache[name] = (def, body);
        return body;
    }

    void StoreProcedure(ProcedureStatementBody pb)
    {
        var name = Translator.PgTableName(pb.ProcedureReference.Name);
        var orig = pb.ProcedureReference.Name.BaseIdentifier.Value;
        // keep the text of the definition, with CREATE (so that it parses on its own)
        var text = Text(pb);
        var exists = Convert.ToInt32(Eval($"(SELECT count(*) FROM tsql.procedures WHERE name = {Translator.Str(name)})", null)) > 0;
        if (pb is CreateProcedureStatement && exists) throw new TsqlError(2714, $"There is already an object named '{orig}' in the database.");
        if (pb is AlterProcedureStatement && !exists) throw new TsqlError(208, $"Invalid object name '{orig}'.");
        // validate now, as SQL Server does: the body must parse
        Parse(text);
        Exec($@"INSERT INTO tsql.procedures (name, orig, definition) VALUES ({Translator.Str(name)}, {Translator.Str(orig)}, {Translator.Str(text)})
                ON CONFLICT (name) DO UPDATE SET orig = excluded.orig, definition = excluded.definition");
        procCache.TryRemove(name, out _);
    }

    void RaiseError(RaiseErrorStatement re, Frame f)
    {
        var tr = Tr(f);
        var fmt = Convert.ToString(Eval(tr.Expr(re.FirstParameter), new SqlType("varchar", -1)), CultureInfo.InvariantCulture) ?? "";
        var sev = Convert.ToInt32(Eval(tr.Expr(re.SecondParameter), SqlType.Of("int")));
        var args = re.OptionalParameters.Select(p => Eval(tr.Expr(p), null)).ToList();
        int ai = 0;
        // Flags, width and precision in the format are dropped, so %5d becomes the bare value
        // where SQL Server pads it to five characters. A placeholder with no argument left stays
        // as written. A numeric first parameter is used as the message text itself, not looked up
        // in sys.messages as SQL Server does.
        var msg = Regex.Replace(fmt, "%[-+ 0#]*\\d*(?:\\.\\d+)?[dsiuxX]", m => ai < args.Count ? Convert.ToString(args[ai++], CultureInfo.InvariantCulture) ?? "(null)" : m.Value);
        if (sev <= 10) { Writer.Info(50000, msg); return; }
        // The severity is capped at 18 and the state parameter is not used. SQL Server accepts
        // severities up to 25 (19 and above WITH LOG, 20 and above ending the connection) and
        // reports the state along with the error.
        var err = new TsqlError(50000, msg, (byte)Math.Min(sev, 18)) { Line = re.StartLine, Proc = f.Proc };
        // TryDepth counts only this frame's TRY blocks. A RAISERROR inside a procedure or dynamic
        // SQL called from a caller's TRY block is therefore written out and execution goes on. SQL
        // Server transfers control to the caller's CATCH block instead.
        if (f.TryDepth > 0) throw err;
        Writer.Error(err.Number, err.Severity, err.Message, err.Line, err.Proc);
        OnError?.Invoke(err, Text(re));
    }

    // ================================================================ transactions

    void BeginTran()
    {
        if (tranCount == 0)
        {
            using (var c = new NpgsqlCommand("BEGIN", pg)) c.ExecuteNonQuery();
            if (Writer != null && TdsIs72) Writer.EnvChangeBytes(8, BitConverter.GetBytes((long)Environment.TickCount64), Array.Empty<byte>());
        }
        tranCount++;
    }

    void CommitTran()
    {
        if (tranCount == 0) throw new TsqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        if (--tranCount == 0)
        {
            using (var c = new NpgsqlCommand("COMMIT", pg)) c.ExecuteNonQuery();
            if (Writer != null && TdsIs72) Writer.EnvChangeBytes(9, Array.Empty<byte>(), new byte[8]);
        }
    }

    void RollbackTran(string savepoint = null)
    {
        if (tranCount == 0) throw new TsqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        if (savepoint != null && savepoints.Contains(savepoint))
        {
            using var sp = new NpgsqlCommand("ROLLBACK TO SAVEPOINT " + Translator.Q("sp_" + savepoint), pg);
            sp.ExecuteNonQuery();
            return;
        }
        // Any name that is not a saved savepoint rolls back the whole transaction. SQL Server does
        // that only for the outermost transaction's name and otherwise reports that no transaction
        // or savepoint of that name was found.
        using (var c = new NpgsqlCommand("ROLLBACK", pg)) c.ExecuteNonQuery();
        tranCount = 0;
        savepoints.Clear();
        if (Writer != null && TdsIs72) Writer.EnvChangeBytes(10, Array.Empty<byte>(), new byte[8]);
    }
    readonly HashSet<string> savepoints = new(StringComparer.OrdinalIgnoreCase);
    public bool TdsIs72;

    // ================================================================ DDL

    void RecordTable(string t, string orig, IEnumerable<string> cols)
    {
        var sb = new StringBuilder();
        sb.Append($"DELETE FROM tsql.columns WHERE tbl = {Translator.Str(t)}; ");
        sb.Append($"INSERT INTO tsql.tables VALUES ({Translator.Str(t)}, {Translator.Str(orig)}) ON CONFLICT (tbl) DO UPDATE SET orig = excluded.orig; ");
        foreach (var c in cols.Distinct(StringComparer.OrdinalIgnoreCase))
            sb.Append($"INSERT INTO tsql.columns VALUES ({Translator.Str(t)}, {Translator.Str(c.ToLowerInvariant())}, {Translator.Str(c)}) ON CONFLICT DO NOTHING; ");
        Exec(sb.ToString());
    }

    void CreateTable(CreateTableStatement ct, Frame f)
    {
        var tr = Tr(f);
        var t = Translator.PgTableName(ct.SchemaObjectName);
        var temp = t.StartsWith('#');
        var def = ct.Definition;
        var parts = def.ColumnDefinitions.Select(c => tr.ColumnDef(c, null)).Concat(def.TableConstraints.Select(k => tr.TableConstraint(k, t))).ToList();
        Exec($"CREATE {(temp ? "TEMP " : "")}TABLE {Translator.Q(t)} ({string.Join(", ", parts)})");
        foreach (var ix in def.Indexes)
            Exec($"CREATE {(ix.Unique ? "UNIQUE " : "")}INDEX {Translator.Q(t + "_" + ix.Name.Value)} ON {Translator.Q(t)} ({string.Join(", ", ix.Columns.Select(c => Translator.Q(c.Column.MultiPartIdentifier.Identifiers[^1].Value)))})");
        if (!temp) RecordTable(t, ct.SchemaObjectName.BaseIdentifier.Value, def.ColumnDefinitions.Select(c => c.ColumnIdentifier.Value));
        cat.Invalidate(t);
    }

    void AlterTableAdd(AlterTableAddTableElementStatement at, Frame f)
    {
        var tr = Tr(f);
        var t = Translator.PgTableName(at.SchemaObjectName);
        foreach (var c in at.Definition.ColumnDefinitions)
        {
            Exec($"ALTER TABLE {Translator.Q(t)} ADD COLUMN {tr.ColumnDef(c, null)}");
            Exec($"INSERT INTO tsql.columns VALUES ({Translator.Str(t)}, {Translator.Str(c.ColumnIdentifier.Value.ToLowerInvariant())}, {Translator.Str(c.ColumnIdentifier.Value)}) ON CONFLICT DO NOTHING");
        }
        foreach (var k in at.Definition.TableConstraints)
        {
            if (k is DefaultConstraintDefinition d)
                Exec($"ALTER TABLE {Translator.Q(t)} ALTER COLUMN {Translator.Q(d.Column.Value)} SET DEFAULT {tr.Expr(d.Expression)}");
            else Exec($"ALTER TABLE {Translator.Q(t)} ADD {tr.TableConstraint(k, t)}");
        }
        cat.Invalidate(t);
    }

    void CreateView(SchemaObjectName name, SelectStatement sel, Frame f, bool replace)
    {
        var t = Translator.PgTableName(name);
        var cols = new List<OutCol>();
        var q = Tr(f).Query(sel.QueryExpression, cols, null, true);
        if (replace) Exec($"DROP VIEW IF EXISTS {Translator.Q(t)}");
        Exec($"CREATE VIEW {Translator.Q(t)} AS {q}");
        RecordTable(t, name.BaseIdentifier.Value, cols.Where(c => !c.Star).Select(c => c.Name));
        cat.Invalidate(t);
    }

    /// <summary>Scalar functions become PL/pgSQL functions, so that queries can call them.</summary>
    void CreateFunction(FunctionStatementBody fb)
    {
        // Only scalar functions are created, and table-valued ones give error 50000. SQL Server
        // also supports inline and multi-statement table-valued functions.
        if (fb.ReturnType is not ScalarFunctionReturnType rt) throw Unsupported(fb, "table-valued functions");
        var name = Translator.PgTableName(fb.Name);
        var decls = new List<string>();
        var tr = new Translator
        {
            Table = n => cat.Get(pg, n),
            Var = n => Translator.Q(n),
            Assign = (v, k, x, i) => $"({x}) AS c{i}"
        };
        var body = new StringBuilder();
        void Stmts(IEnumerable<TSqlStatement> list, int indent)
        {
            var pad = new string(' ', indent);
            foreach (var s in list)
            {
                switch (s)
                {
                    case DeclareVariableStatement d:
                        foreach (var e in d.Declarations)
                        {
                            decls.Add($"{Translator.Q(e.VariableName.Value)} {SqlType.From(e.DataType).Pg};");
                            if (e.Value != null) body.Append(pad).Append($"{Translator.Q(e.VariableName.Value)} := {tr.Expr(e.Value)};\n");
                        }
                        break;
                    case SetVariableStatement sv:
                    {
                        var v = Translator.Q(sv.Variable.Name);
                        var x = tr.Expr(sv.Expression);
                        x = sv.AssignmentKind switch { AssignmentKind.AddEquals => $"{v} + ({x})", AssignmentKind.SubtractEquals => $"{v} - ({x})", _ => x };
                        body.Append(pad).Append($"{v} := {x};\n");
                        break;
                    }
                    case SelectStatement sel:
                    {
                        var assign = new List<(string var, AssignmentKind kind)>();
                        var q = tr.Query(sel.QueryExpression, null, assign, false);
                        if (assign.Count == 0) throw Unsupported(sel, "SELECT without assignment in a function");
                        body.Append(pad).Append($"FOR _r IN {q} LOOP ");
                        for (int i = 0; i < assign.Count; i++) body.Append($"{Translator.Q(assign[i].var)} := _r.c{i}; ");
                        body.Append("END LOOP;\n");
                        break;
                    }
                    case IfStatement i:
                        body.Append(pad).Append($"IF {tr.Bool(i.Predicate)} THEN\n");
                        Stmts(new[] { i.ThenStatement }, indent + 2);
                        if (i.ElseStatement != null) { body.Append(pad).Append("ELSE\n"); Stmts(new[] { i.ElseStatement }, indent + 2); }
                        body.Append(pad).Append("END IF;\n");
                        break;
                    case WhileStatement w:
                        body.Append(pad).Append($"WHILE {tr.Bool(w.Predicate)} LOOP\n");
                        Stmts(new[] { w.Statement }, indent + 2);
                        body.Append(pad).Append("END LOOP;\n");
                        break;
                    case BeginEndBlockStatement b: Stmts(b.StatementList.Statements, indent); break;
                    case ReturnStatement r: body.Append(pad).Append($"RETURN {tr.Expr(r.Expression)};\n"); break;
                    case BreakStatement: body.Append(pad).Append("EXIT;\n"); break;
                    case ContinueStatement: body.Append(pad).Append("CONTINUE;\n"); break;
                    default: throw Unsupported(s, s.GetType().Name + " in a function");
                }
            }
        }
        Stmts(fb.StatementList.Statements, 2);
        var ps = string.Join(", ", fb.Parameters.Select(p => $"{Translator.Q(p.VariableName.Value)} {SqlType.From(p.DataType).Pg}"));
        var ret = SqlType.From(rt.DataType);
        var sql = $"CREATE {(fb is CreateFunctionStatement ? "" : "OR REPLACE ")}FUNCTION {Translator.Q(name)}({ps}) RETURNS {ret.Pg} LANGUAGE plpgsql STABLE AS $fn$\nDECLARE\n  _r record;\n  {string.Join("\n  ", decls)}\nBEGIN\n{body}  RETURN NULL;\nEND $fn$";
        if (fb is not CreateFunctionStatement) Exec($"DROP FUNCTION IF EXISTS {Translator.Q(name)}");
        Exec(sql);
        Exec($"INSERT INTO tsql.functions VALUES ({Translator.Str(name)}, {Translator.Str(fb.Name.BaseIdentifier.Value)}) ON CONFLICT (name) DO UPDATE SET orig = excluded.orig");
    }

    void DropTableVars(Frame f)
    {
        foreach (var t in f.TableVars.Values)
            try { using var c = new NpgsqlCommand($"DROP TABLE IF EXISTS {Translator.Q(t)}", pg); c.ExecuteNonQuery(); } catch { }
        f.TableVars.Clear();
    }
}
