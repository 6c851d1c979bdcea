// Stand-in for Microsoft SQL Server: EXEC of stored procedures, sp_executesql, dynamic SQL, scalar and table-valued functions,
// with the procedures' T-SQL text kept in each database and run by the interpreter of Engine.cs.
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn;

public sealed class Arg { public string Name; public object Value; public bool Output; public bool Default; public string OutVar; public SqlT Type; }

public sealed partial class Session
{
    void Execute(ExecuteSpecification spec, ExecuteStatement stmt, Frame f)
    {
        if (spec.ExecutableEntity is ExecutableStringList sl)
        {
            var sql = string.Concat(sl.Strings.Select(x => Values.Text(Eval(x, f))));
            var db = Db; RunBatch(sql, new Frame { InProc = f.InProc });
            if (!Db.Equals(db, StringComparison.OrdinalIgnoreCase)) Use(db);
            return;
        }
        var pr = (ExecutableProcedureReference)spec.ExecutableEntity;
        var name = pr.ProcedureReference.ProcedureReference != null ? Tr.Plain(pr.ProcedureReference.ProcedureReference.Name) : Values.Text(Eval(pr.ProcedureReference.ProcedureVariable, f));
        var args = pr.Parameters.Select(p => new Arg
        {
            Name = p.Variable?.Name, Output = p.IsOutput, Default = p.ParameterValue is DefaultLiteral,
            OutVar = p.IsOutput && p.ParameterValue is VariableReference vr ? vr.Name : null,
            Value = p.ParameterValue is DefaultLiteral ? null : Eval(p.ParameterValue, f),
            Type = p.ParameterValue is VariableReference vr2 ? f.TryType(vr2.Name) : null
        }).ToList();
        var db0 = pr.ProcedureReference.ProcedureReference?.Name.DatabaseIdentifier?.Value;
        var ret = CallProc(name, args, out var outs, db0);
        foreach (var a in args.Where(a => a.OutVar != null && a.Name != null && outs.ContainsKey(a.Name)))
        { var v = f.Get(a.OutVar, this); v.Value = Values.Store(v.Type, outs[a.Name]); }
        if (spec.Variable != null) { var v = f.Get(spec.Variable.Name, this); v.Value = (long)ret; }
        RowCount = 0;
    }

    static IList<ProcedureParameter> DeclaredParams(string decl)
    {
        if (string.IsNullOrWhiteSpace(decl)) return new List<ProcedureParameter>();
        var s = (TSqlScript)Parse("CREATE PROCEDURE __p " + decl + " AS RETURN");
        return ((ProcedureStatementBody)s.Batches[0].Statements[0]).Parameters;
    }

    /// <summary>Binds arguments to declared parameters (by name, trailing spaces ignored as SQL Server compares names, else by position) into a new frame.</summary>
    Frame Bind(string proc, IList<ProcedureParameter> ps, List<Arg> args)
    {
        var f = new Frame { InProc = true, Proc = proc };
        int pos = 0;
        foreach (var a in args.Where(a => a.Name != null && a.Name != ""))
            if (!ps.Any(p => p.VariableName.Value.Equals(a.Name.TrimEnd(), StringComparison.OrdinalIgnoreCase)))
                throw new TsqlError(8145, $"{a.Name} is not a parameter for procedure {proc}.");
        foreach (var p in ps)
        {
            var n = p.VariableName.Value; var t = SqlT.Parse(Tr.TypeName(p.DataType)) ?? SqlT.NVarMax;
            var a = args.FirstOrDefault(x => n.Equals(x.Name?.TrimEnd(), StringComparison.OrdinalIgnoreCase));
            if (a == null && pos < args.Count && string.IsNullOrEmpty(args[pos].Name)) a = args[pos++];
            if (a == null || a.Default)
            {
                // An OUTPUT parameter without a default that the caller left out is declared as
                // NULL in this stub, while SQL Server raises error 201 for it just as for an input
                // parameter.
                if (p.Value == null && p.Modifier != ParameterModifier.Output) throw new TsqlError(201, $"Procedure or function '{proc}' expects parameter '{n}', which was not supplied.");
                f.Declare(n, t, p.Value == null ? null : Eval(p.Value, f));
            }
            else f.Declare(n, t, a.Value);
        }
        return f;
    }

    public int CallProc(string name, List<Arg> args, out Dictionary<string, object> outs, string db = null)
    {
        outs = new(StringComparer.OrdinalIgnoreCase);
        name = name.TrimEnd();   // SQL Server compares names without their trailing spaces (an RPC to "NAME " runs NAME)
        if (db != null && !db.Equals(Db, StringComparison.OrdinalIgnoreCase) && Srv.DbId(db) != null)
        {
            var back = Db; Use(db);
            try { return CallProc(name, args, out outs); } finally { Use(back); }
        }
        if (name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
        {
            var sql = Values.Text(args.ElementAtOrDefault(0)?.Value) ?? "";
            var decl = args.Count > 1 && (string.IsNullOrEmpty(args[1].Name) || args[1].Name.Equals("@params", StringComparison.OrdinalIgnoreCase)) ? Values.Text(args[1].Value) : null;
            var rest = args.Skip(decl != null ? 2 : 1).ToList();
            var f = Bind("sp_executesql", DeclaredParams(decl), rest);
            f.Proc = null;
            try { RunBatch(sql, f); } catch (ReturnSignal) { }
            foreach (var kv in f.Vars) outs[kv.Key] = kv.Value.Value;
            return 0;
        }
        if (name.Equals("sp_tablecollations_100", StringComparison.OrdinalIgnoreCase)) { TableCollations(Values.Text(args[0].Value), new Frame { InProc = true }); return 0; }
        var text = Module(name, "P", out _);
        if (text == null)
        {
            // Any name starting with sp_ that is not stored here returns 0 and runs nothing,
            // whereas SQL Server runs its own system procedure or raises error 2812 when no such
            // procedure exists.
            if (name.StartsWith("sp_", StringComparison.OrdinalIgnoreCase)) return 0;   // system procedures: accepted
            throw new TsqlError(2812, $"Could not find stored procedure '{name}'.");
        }
        var body = (ProcedureStatementBody)((TSqlScript)Parse(text)).Batches[0].Statements[0];
        var fr = Bind(name, body.Parameters, args);
        bool nc = NoCount; int ret = 0;
        try { foreach (var st in body.StatementList?.Statements ?? new List<TSqlStatement>()) Run(st, fr, text); }
        catch (ReturnSignal r) { ret = r.Value == null ? 0 : Convert.ToInt32(r.Value); }
        finally { NoCount = nc; }
        foreach (var p in body.Parameters.Where(p => p.Modifier == ParameterModifier.Output)) outs[p.VariableName.Value] = fr.Vars[p.VariableName.Value].Value;
        return ret;
    }

    public object CallFunction(string name, object[] args)
    {
        var text = Module(name, "FN", out _) ?? throw new TsqlError(195, $"'{name}' is not a recognized built-in function name.");
        var body = (FunctionStatementBody)((TSqlScript)Parse(text)).Batches[0].Statements[0];
        var f = Bind(name, body.Parameters, args.Select(a => new Arg { Value = a }).ToList());
        var old = Out; Out = new TdsWriter();
        try { foreach (var st in body.StatementList.Statements) Run(st, f, text); }
        catch (ReturnSignal r) { return body.ReturnType is ScalarFunctionReturnType rt ? Values.Store(SqlT.Parse(Tr.TypeName(rt.DataType)), r.Value) : r.Value; }
        finally { Out = old; }
        return null;
    }

    static int tvfSeq;
    readonly List<string> tvfTables = new();

    /// <summary>A table-valued function in FROM. An inline one (RETURNS TABLE AS RETURN SELECT ...) becomes a derived table over
    /// the caller's parameters; a multi-statement one (RETURNS @t TABLE (...)) runs its body, and its table is kept as a temp
    /// table until the request ends.</summary>
    public string TableFunction(string name, List<object> args, Dictionary<string, object> ps)
    {
        var text = Module(name, "FN", out _) ?? throw new TsqlError(208, $"Invalid object name '{name}'.");
        var body = (FunctionStatementBody)((TSqlScript)Parse(text)).Batches[0].Statements[0];
        var f = Bind(name, body.Parameters, args.Select(a => new Arg { Value = a }).ToList());
        if (body.ReturnType is SelectFunctionReturnType sr)
        {
            var tr = new Tr(this, f, ps);
            return "(" + tr.With(sr.SelectStatement.WithCtesAndXmlNamespaces) + tr.Query(sr.SelectStatement.QueryExpression) + ")";
        }
        var tv = (body.ReturnType as TableValuedFunctionReturnType ?? throw new TsqlError(208, $"Invalid object name '{name}'.")).DeclareTableVariableBody;
        var v = Tr.Q(tv.VariableName.Value); var table = Tr.Q("__tvf" + Interlocked.Increment(ref tvfSeq)); var stash = Tr.Q("__tvf" + tvfSeq + "_caller");
        // a table variable of the caller with the same name waits aside
        var caller = Scalar("SELECT count(*) FROM sqlite_temp_master WHERE name = @n", new() { ["@n"] = tv.VariableName.Value }) is long n && n > 0;
        if (caller) Exec($"ALTER TABLE temp.{v} RENAME TO {stash}");
        var old = Out; Out = new TdsWriter();
        try
        {
            Exec(new Tr(this, f).CreateTable(tv.VariableName.Value, tv.Definition, out _)); f.Declare(tv.VariableName.Value, SqlT.NVarChar);
            try { foreach (var st in body.StatementList.Statements) Run(st, f, text); } catch (ReturnSignal) { }
            Exec($"ALTER TABLE temp.{v} RENAME TO {table}");
        }
        finally
        {
            Out = old; Exec($"DROP TABLE IF EXISTS temp.{v}");
            if (caller) Exec($"ALTER TABLE temp.{stash} RENAME TO {v}");
            SchemaChanged();
        }
        tvfTables.Add(table);
        return "temp." + table;
    }

    /// <summary>Drops the tables of the multi-statement functions that the request ran.</summary>
    public void DropFunctionTables()
    {
        foreach (var t in tvfTables) try { Exec("DROP TABLE IF EXISTS temp." + t); } catch (TsqlError) { }
        tvfTables.Clear();
    }
}

public sealed partial class Session
{
    (string table, List<string> cols) bulk;

    public void InsertBulk(InsertBulkStatement ib, Frame f)
    {
        bulk = (new Tr(this, f).Table(ib.To), ib.ColumnDefinitions.Select(c => c.Column.ColumnIdentifier.Value).ToList());
        Done(f, false, 0);
    }

    /// <summary>sp_tablecollations_100: one row per column of the table, as SqlBulkCopy reads it.</summary>
    void TableCollations(string table, Frame f)
    {
        var tr = new Tr(this, f);
        // Only the last part of the name is used, so the schema and database given by the caller
        // are ignored, unlike SQL Server, which resolves the full name.
        var name = table.Split('.').Last().Trim('[', ']');
        var t = new Tr(this, f).Table(new SchemaObjectName { Identifiers = { new Identifier { Value = name } } });
        // Every nvarchar column gets the same fixed collation and every other column, varchar and
        // char included, gets null, whereas SQL Server reports each column's own collation for all
        // character types.
        var rows = ColumnTypes(t)?.Select((kv, i) => new object[] { (long)i + 1, kv.Key, kv.Value.Kind == K.NVarChar ? TdsWriter.Collation : null, kv.Value.Kind == K.NVarChar ? "Turkish_CI_AS" : null }).ToList() ?? new();
        var cols = new List<(string, SqlT)> { ("colid", SqlT.Int), ("name", new SqlT(K.NVarChar, 128)), ("tds_collation_100", new SqlT(K.VarBinary, 5)), ("collation_name", new SqlT(K.NVarChar, 128)) };
        Out.ColMetadata(cols);
        foreach (var r in rows) { Out.W.Write((byte)0xD1); for (int i = 0; i < 4; i++) Out.Value(cols[i].Item2, r[i]); }
        Done(f, true, rows.Count);
    }

    public void BulkLoad(TdsReader r)
    {
        if (bulk.table == null) throw new TsqlError(4861, "No INSERT BULK command precedes the bulk load.");
        var types = new List<TdsReader.TI>(); var names = new List<string>(); long n = 0;
        bool own = TranCount == 0; if (own) Exec("BEGIN");
        try
        {
            while (!r.Eof)
            {
                byte tok = r.U8();
                if (tok == 0x81)
                {
                    int c = r.U16(); if (c == 0xFFFF) c = 0;
                    for (int i = 0; i < c; i++)
                    {
                        r.I32(); r.U16(); var ti = r.TypeInfo();
                        if (ti.T is 0x22 or 0x23 or 0x63) { int parts = r.U8(); for (int k = 0; k < parts; k++) r.UsVarChar(); }
                        types.Add(ti); names.Add(r.BVarChar());
                    }
                }
                else if (tok == 0xD1)
                {
                    var vals = types.Select(t => r.Value(t)).ToList();
                    var cols = bulk.cols.Count == vals.Count ? bulk.cols : names;
                    var ps = vals.Select((v, i) => (v, i)).ToDictionary(p => "@b" + p.i, p => Values.Store(ColumnTypes(bulk.table)?.GetValueOrDefault(cols[p.i]), p.v));
                    Exec($"INSERT INTO {bulk.table} ({string.Join(", ", cols.Select(Tr.Q))}) VALUES ({string.Join(", ", ps.Keys)})", ps); n++;
                }
                else break;
            }
            if (own) Exec("COMMIT");
        }
        catch { if (own) Exec("ROLLBACK"); throw; }
        bulk = default;
        Out.Done(0x11, n);
    }
}
