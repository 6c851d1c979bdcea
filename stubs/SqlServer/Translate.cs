// Stand-in for Microsoft SQL Server: translates T-SQL (parsed by ScriptDom) into SQLite SQL.
// Variables become SQLite parameters; T-SQL built-ins map onto SQLite or onto the tsql_* functions of Values.cs.
using System.Globalization;
using System.Text;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn;

public sealed class OutCol { public string Name; public SqlT Hint; }

public sealed class Tr
{
    readonly Session S; readonly Frame F;
    public readonly Dictionary<string, object> Params;
    readonly Dictionary<string, string> varMap = new(StringComparer.OrdinalIgnoreCase);
    readonly List<Dictionary<string, string>> scopes = new();  // alias -> table, innermost last
    public Dictionary<string, OutCol> Cols;                      // hints for the outermost select list
    int noname;
    string wrapTable; List<string> wrapCols;   // INSERT ... SELECT: normalise values for date/guid/bit target columns

    public Tr(Session s, Frame f, Dictionary<string, object> ps = null) { S = s; F = f; Params = ps ?? new(); }

    public static string Q(string id) => "\"" + id.Replace("\"", "\"\"") + "\"";
    static string Lit(string s) => "'" + s.Replace("'", "''") + "'";
    static string Id(Identifier i) => i?.Value;

    public string Param(object v)
    {
        var n = "@p" + Params.Count; Params[n] = v; return n;
    }

    string Var(string name)
    {
        if (varMap.TryGetValue(name, out var p)) return p;
        var v = F.Get(name, S);
        p = Param(v.Value); varMap[name] = p; return p;
    }

    /// <summary>The SQLite name of a table reference (dbo stripped, temp tables, catalog views, other databases).</summary>
    public string Table(SchemaObjectName n)
    {
        var baseName = Id(n.BaseIdentifier); var schema = Id(n.SchemaIdentifier); var db = Id(n.DatabaseIdentifier);
        if (schema != null && (schema.Equals("sys", StringComparison.OrdinalIgnoreCase) || schema.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase)))
            return S.Catalog(schema + "." + baseName);
        if ((schema == null || schema.Equals("dbo", StringComparison.OrdinalIgnoreCase)) && baseName.ToLowerInvariant() is "sysdatabases" or "sysobjects" or "syslogins" or "syscolumns" or "syscomments")
            return S.Catalog("sys." + baseName);
        if (baseName.StartsWith("#") || baseName.StartsWith("@")) return "temp." + Q(baseName);
        if (db != null && !db.Equals(S.Db, StringComparison.OrdinalIgnoreCase) && !db.Equals("tempdb", StringComparison.OrdinalIgnoreCase))
            return Q(S.Attach(db)) + "." + Q(baseName);
        return Q(baseName);
    }
    public static string Plain(SchemaObjectName n) => n.BaseIdentifier.Value;

    // ---------------- expressions ----------------
    public string Expr(ScalarExpression e)
    {
        switch (e)
        {
            case null: return "NULL";
            case NullLiteral: return "NULL";
            case IntegerLiteral i: return i.Value;
            case NumericLiteral n: return n.Value;
            case RealLiteral r: return r.Value;
            case MoneyLiteral m: return m.Value.TrimStart('$', '€', '£');
            case StringLiteral s: return Lit(s.Value);
            case BinaryLiteral b: return "X'" + (b.Value.StartsWith("0x", StringComparison.OrdinalIgnoreCase) ? b.Value.Substring(2) : b.Value) + "'";
            case DefaultLiteral: return "NULL";
            case IdentifierLiteral il: return Lit(il.Value);
            case VariableReference v: return Var(v.Name);
            case GlobalVariableExpression g: return Global(g.Name);
            case ColumnReferenceExpression c: return Column(c);
            case ParenthesisExpression p: return "(" + Expr(p.Expression) + ")";
            case UnaryExpression u: return (u.UnaryExpressionType == UnaryExpressionType.Negative ? "-" : u.UnaryExpressionType == UnaryExpressionType.BitwiseNot ? "~" : "+") + Expr(u.Expression);
            case BinaryExpression b:
                {
                    var a = Expr(b.FirstExpression); var c = Expr(b.SecondExpression);
                    switch (b.BinaryExpressionType)
                    {
                        case BinaryExpressionType.Add:
                            var ha = Hint(b.FirstExpression); var hb = Hint(b.SecondExpression);
                            if (ha?.Kind == K.NVarChar && hb?.Kind == K.NVarChar) return "(" + a + " || " + c + ")";
                            if ((IsNum(ha) || ha?.Kind == K.NVarChar) && (IsNum(hb) || hb?.Kind == K.NVarChar)) return "(" + a + " + " + c + ")";
                            return "tsql_add(" + a + ", " + c + ")";
                        case BinaryExpressionType.Subtract: return "(" + a + " - " + c + ")";
                        case BinaryExpressionType.Multiply: return "(" + a + " * " + c + ")";
                        case BinaryExpressionType.Divide:
                            var hd = Hint(b.SecondExpression); var hn = Hint(b.FirstExpression);
                            // When either operand's type cannot be inferred, the division runs in
                            // floating point, so two integer columns of unknown type give 7 / 2 =
                            // 3.5 where SQL Server gives 3.
                            return IsInt(hn) && IsInt(hd) ? "(" + a + " / " + c + ")" : "(" + a + " / (" + c + " * 1.0))";
                        case BinaryExpressionType.Modulo: return "(" + a + " % " + c + ")";
                        case BinaryExpressionType.BitwiseAnd: return "(" + a + " & " + c + ")";
                        case BinaryExpressionType.BitwiseOr: return "(" + a + " | " + c + ")";
                        default: return "((" + a + " | " + c + ") - (" + a + " & " + c + "))";
                    }
                }
            case CastCall cc: return Convert(cc.DataType, cc.Parameter, null);
            case ConvertCall cv: return Convert(cv.DataType, cv.Parameter, cv.Style);
            case TryCastCall tc: return Convert(tc.DataType, tc.Parameter, null);
            case TryConvertCall tv: return Convert(tv.DataType, tv.Parameter, tv.Style);
            case SearchedCaseExpression sc:
                return "CASE" + string.Concat(sc.WhenClauses.Select(w => " WHEN " + Cond(w.WhenExpression) + " THEN " + Expr(w.ThenExpression)))
                    + (sc.ElseExpression != null ? " ELSE " + Expr(sc.ElseExpression) : "") + " END";
            case SimpleCaseExpression sc:
                return "CASE " + Expr(sc.InputExpression) + string.Concat(sc.WhenClauses.Select(w => " WHEN " + Expr(w.WhenExpression) + " THEN " + Expr(w.ThenExpression)))
                    + (sc.ElseExpression != null ? " ELSE " + Expr(sc.ElseExpression) : "") + " END";
            case CoalesceExpression co: return "coalesce(" + string.Join(", ", co.Expressions.Select(Expr)) + (co.Expressions.Count == 1 ? ", NULL" : "") + ")";
            case NullIfExpression ni: return "nullif(" + Expr(ni.FirstExpression) + ", " + Expr(ni.SecondExpression) + ")";
            case IIfCall ii: return "CASE WHEN " + Cond(ii.Predicate) + " THEN " + Expr(ii.ThenExpression) + " ELSE " + Expr(ii.ElseExpression) + " END";
            case ScalarSubquery sq: return "(" + Query(sq.QueryExpression) + ")";
            case NextValueForExpression nv: return "tsql_nextval(" + Lit(Plain(nv.SequenceName)) + ")";
            case LeftFunctionCall lf: return "tsql_left(" + Expr(lf.Parameters[0]) + ", " + Expr(lf.Parameters[1]) + ")";
            case RightFunctionCall rf: return "tsql_right(" + Expr(rf.Parameters[0]) + ", " + Expr(rf.Parameters[1]) + ")";
            case ParameterlessCall pc:
                return pc.ParameterlessCallType == ParameterlessCallType.CurrentTimestamp ? "tsql_now()" : Lit(S.User);
            case FunctionCall f: return Function(f);
        }
        throw new TsqlError(102, "The stand-in does not support this expression: " + e.GetType().Name);
    }

    static bool IsNum(SqlT t) => t != null && t.Kind != K.NVarChar && t.Kind != K.DateTime && t.Kind != K.Guid && t.Kind != K.VarBinary;
    static bool IsInt(SqlT t) => t != null && (t.Kind == K.Int || t.Kind == K.BigInt || t.Kind == K.SmallInt || t.Kind == K.TinyInt || t.Kind == K.Bit);

    string Global(string name)
    {
        switch (name.ToUpperInvariant())
        {
            case "@@IDENTITY": return "last_insert_rowid()";
            case "@@ROWCOUNT": return S.RowCount.ToString(CultureInfo.InvariantCulture);
            case "@@TRANCOUNT": return S.TranCount.ToString(CultureInfo.InvariantCulture);
            case "@@ERROR": return S.LastError.ToString(CultureInfo.InvariantCulture);
            case "@@SPID": return S.Spid.ToString(CultureInfo.InvariantCulture);
            case "@@FETCH_STATUS": return F.Vars.TryGetValue("@@FETCH_STATUS", out var fs) ? Param(fs.Value) : "-1";
            case "@@SERVERNAME": return Lit(Environment.MachineName);
            case "@@VERSION": return Lit("Microsoft SQL Server 2022 (stand-in on SQLite)");
            // Any other @@ variable, such as @@LANGUAGE, becomes NULL, whereas SQL Server returns
            // a value for each.
            default: return "NULL";
        }
    }

    string Column(ColumnReferenceExpression c)
    {
        if (c.ColumnType == ColumnType.Wildcard)
            return c.MultiPartIdentifier == null ? "*" : Q(c.MultiPartIdentifier.Identifiers.Last().Value) + ".*";
        var ids = c.MultiPartIdentifier.Identifiers;
        if (ids.Count == 1)
        {
            var n = ids[0].Value;
            if (n.Equals("CURRENT_TIMESTAMP", StringComparison.OrdinalIgnoreCase)) return "tsql_now()";
            return Q(n);
        }
        return Q(ids[ids.Count - 2].Value) + "." + Q(ids[ids.Count - 1].Value);
    }

    string Convert(DataTypeReference t, ScalarExpression v, ScalarExpression style)
        => "tsql_convert(" + Lit(TypeName(t)) + ", " + Expr(v) + ", " + (style == null ? "NULL" : Expr(style)) + ")";

    public static string TypeName(DataTypeReference t)
    {
        if (t is SqlDataTypeReference s)
        {
            var name = s.SqlDataTypeOption.ToString().ToUpperInvariant();
            if (s.Parameters.Count > 0) name += "(" + string.Join(",", s.Parameters.Select(p => p is MaxLiteral ? "-1" : p.Value)) + ")";
            return name;
        }
        return t?.Name?.BaseIdentifier?.Value?.ToUpperInvariant() ?? "SQL_VARIANT";
    }

    static string Part(ScalarExpression e) => e is ColumnReferenceExpression c ? c.MultiPartIdentifier.Identifiers.Last().Value : e is StringLiteral s ? s.Value : e is IdentifierLiteral il ? il.Value : "day";

    string Function(FunctionCall f)
    {
        var name = f.FunctionName.Value.ToUpperInvariant();
        var a = f.Parameters;
        string A(int i) => i < a.Count ? Expr(a[i]) : "NULL";
        string All() => string.Join(", ", a.Select(Expr));
        string over = "";
        if (f.OverClause != null)
        {
            var parts = new List<string>();
            if (f.OverClause.Partitions.Count > 0) parts.Add("PARTITION BY " + string.Join(", ", f.OverClause.Partitions.Select(Expr)));
            if (f.OverClause.OrderByClause != null) parts.Add(OrderBy(f.OverClause.OrderByClause));
            over = " OVER (" + string.Join(" ", parts) + ")";
        }
        if (f.CallTarget != null && !(f.CallTarget is MultiPartIdentifierCallTarget mp && mp.MultiPartIdentifier.Identifiers.Last().Value.Equals("dbo", StringComparison.OrdinalIgnoreCase)))
            throw new TsqlError(4121, $"Cannot find either column or the user-defined function or aggregate \"{f.FunctionName.Value}\".");
        if (f.CallTarget != null) return "tsql_udf(" + Lit(f.FunctionName.Value) + (a.Count > 0 ? ", " + All() : "") + ")";
        switch (name)
        {
            case "ISNULL": return "ifnull(" + A(0) + ", " + A(1) + ")";
            case "GETDATE": case "SYSDATETIME": case "CURRENT_TIMESTAMP": return "tsql_now()";
            case "GETUTCDATE": case "SYSUTCDATETIME": return "tsql_utcnow()";
            case "NEWID": case "NEWSEQUENTIALID": return "tsql_newid()";
            case "LEN": return "length(rtrim(" + A(0) + "))";
            // Counts the bytes of the value's SQLite text or blob form, so the integer 42 gives 2
            // because SQLite casts it through the text '42', whereas SQL Server gives 4 for an INT
            // and two bytes per character for NVARCHAR.
            case "DATALENGTH": return "length(CAST(" + A(0) + " AS BLOB))";
            // SQLite's substr counts a negative start from the end, so SUBSTRING('abc', -1, 3)
            // gives 'c' here, whereas SQL Server treats positions before 1 as empty and gives 'a'.
            case "SUBSTRING": return "substr(" + All() + ")";
            case "CHARINDEX": return "tsql_charindex(" + A(0) + ", " + A(1) + ", " + A(2) + ")";
            case "UPPER": case "LOWER": case "LTRIM": case "RTRIM": case "TRIM": case "REPLACE": case "ABS": case "SIGN":
            case "MIN": case "MAX": case "AVG": case "ROW_NUMBER": case "RANK": case "DENSE_RANK": case "NTILE": case "LAG": case "LEAD":
                return name.ToLowerInvariant() + "(" + (f.UniqueRowFilter == UniqueRowFilter.Distinct ? "DISTINCT " : "") + All() + ")" + over;
            case "SUM": return "sum(" + (f.UniqueRowFilter == UniqueRowFilter.Distinct ? "DISTINCT " : "") + All() + ")" + over;
            case "COUNT": case "COUNT_BIG":
                return "count(" + (f.UniqueRowFilter == UniqueRowFilter.Distinct ? "DISTINCT " : "") + (a.Count == 0 || a[0] is ColumnReferenceExpression { ColumnType: ColumnType.Wildcard } ? "*" : All()) + ")" + over;
            case "STRING_AGG": return "group_concat(" + A(0) + ", " + A(1) + ")";
            case "ROUND": return "tsql_round(" + A(0) + ", " + A(1) + ", " + A(2) + ")";
            case "FLOOR": return "tsql_floor(" + A(0) + ")";
            case "CEILING": return "tsql_ceiling(" + A(0) + ")";
            case "POWER": return "tsql_power(" + A(0) + ", " + A(1) + ")";
            case "SQRT": return "tsql_power(" + A(0) + ", 0.5)";
            case "YEAR": case "MONTH": case "DAY": return "tsql_datepart(" + Lit(name) + ", " + A(0) + ")";
            case "DATEPART": return "tsql_datepart(" + Lit(Part(a[0])) + ", " + A(1) + ")";
            case "DATEADD": return "tsql_dateadd(" + Lit(Part(a[0])) + ", " + A(1) + ", " + A(2) + ")";
            case "DATEDIFF": return "tsql_datediff(" + Lit(Part(a[0])) + ", " + A(1) + ", " + A(2) + ")";
            // DATENAME is DATEPART's result cast to text, whereas SQL Server gives month and
            // weekday names such as 'March'.
            case "DATENAME": return "CAST(tsql_datepart(" + Lit(Part(a[0])) + ", " + A(1) + ") AS TEXT)";
            case "EOMONTH": return "tsql_eomonth(" + A(0) + ")";
            case "DATEFROMPARTS": return "tsql_datefromparts(" + All() + ")";
            case "REPLICATE": return "tsql_replicate(" + A(0) + ", " + A(1) + ")";
            case "SPACE": return "tsql_replicate(' ', " + A(0) + ")";
            case "REVERSE": return "tsql_reverse(" + A(0) + ")";
            case "STUFF": return "tsql_stuff(" + All() + ")";
            case "STR": return "tsql_str(" + A(0) + ", " + A(1) + ", " + A(2) + ")";
            case "FORMAT": return "tsql_format(" + A(0) + ", " + A(1) + ")";
            case "ISNUMERIC": return "tsql_isnumeric(" + A(0) + ")";
            case "ISDATE": return "tsql_isdate(" + A(0) + ")";
            case "CONCAT": return "(" + string.Join(" || ", a.Select(x => "ifnull(" + Expr(x) + ", '')")) + ")";
            case "CHAR": case "NCHAR": return "char(" + A(0) + ")";
            case "ASCII": case "UNICODE": return "unicode(" + A(0) + ")";
            case "OBJECT_ID": return "tsql_object_id(" + A(0) + ", " + A(1) + ")";
            case "DB_ID": return "tsql_db_id(" + A(0) + ")";
            case "DB_NAME": return "tsql_db_name(" + A(0) + ")";
            // SCOPE_IDENTITY becomes SQLite's last_insert_rowid(), which follows the whole
            // connection rather than the current scope and gives 0 rather than NULL before any
            // insert; IDENT_CURRENT reads sqlite_sequence, which lists only AUTOINCREMENT tables.
            case "SCOPE_IDENTITY": case "IDENT_CURRENT": return a.Count == 0 ? "last_insert_rowid()" : "(SELECT seq FROM sqlite_sequence WHERE name = " + A(0) + ")";
            case "ERROR_MESSAGE": case "ERROR_NUMBER": case "ERROR_SEVERITY": case "ERROR_STATE": case "ERROR_LINE": case "ERROR_PROCEDURE":
                return "tsql_error(" + Lit(name) + ")";
            case "USER_NAME": case "SUSER_SNAME": case "SUSER_NAME": case "CURRENT_USER": case "SYSTEM_USER": return Lit(S.User);
            case "HOST_NAME": return Lit(Environment.MachineName);
            case "APP_NAME": return Lit(S.App);
            // SERVERPROPERTY gives NULL for every property, whereas SQL Server returns values such
            // as the edition or product version.
            case "SERVERPROPERTY": return "NULL";
            case "DATABASE_PRINCIPAL_ID": return "NULL"; // database users are accepted, not kept
            case "@@ROWCOUNT": return Global(name);
        }
        return "tsql_udf(" + Lit(f.FunctionName.Value) + (a.Count > 0 ? ", " + All() : "") + ")";
    }

    // ---------------- conditions ----------------
    public string Cond(BooleanExpression b)
    {
        switch (b)
        {
            case BooleanComparisonExpression c:
                var op = c.ComparisonType switch
                {
                    BooleanComparisonType.Equals => "=", BooleanComparisonType.GreaterThan => ">", BooleanComparisonType.LessThan => "<",
                    BooleanComparisonType.GreaterThanOrEqualTo => ">=", BooleanComparisonType.LessThanOrEqualTo => "<=",
                    BooleanComparisonType.NotLessThan => ">=", BooleanComparisonType.NotGreaterThan => "<=", _ => "<>"
                };
                return Cmp(c.FirstExpression, op, c.SecondExpression);
            case BooleanBinaryExpression bb: return "(" + Cond(bb.FirstExpression) + (bb.BinaryExpressionType == BooleanBinaryExpressionType.And ? " AND " : " OR ") + Cond(bb.SecondExpression) + ")";
            case BooleanNotExpression n: return "NOT (" + Cond(n.Expression) + ")";
            case BooleanParenthesisExpression p: return "(" + Cond(p.Expression) + ")";
            case BooleanIsNullExpression i: return "(" + Expr(i.Expression) + (i.IsNot ? " IS NOT NULL)" : " IS NULL)");
            case InPredicate ip:
                return "(" + Expr(ip.Expression) + (ip.NotDefined ? " NOT IN (" : " IN (") + (ip.Subquery != null ? Query(ip.Subquery.QueryExpression) : string.Join(", ", ip.Values.Select(Expr))) + "))";
            case LikePredicate lp:
                return "(" + Expr(lp.FirstExpression) + (lp.NotDefined ? " NOT LIKE " : " LIKE ") + Expr(lp.SecondExpression) + (lp.EscapeExpression != null ? " ESCAPE " + Expr(lp.EscapeExpression) : "") + ")";
            case ExistsPredicate ep: return "EXISTS (" + Query(ep.Subquery.QueryExpression) + ")";
            case BooleanTernaryExpression t:
                var dt = IsDate(t.FirstExpression);
                return "(" + Expr(t.FirstExpression) + (t.TernaryExpressionType == BooleanTernaryExpressionType.NotBetween ? " NOT BETWEEN " : " BETWEEN ")
                    + DateSide(t.SecondExpression, dt) + " AND " + DateSide(t.ThirdExpression, dt) + ")";
        }
        throw new TsqlError(102, "The stand-in does not support this condition: " + b.GetType().Name);
    }

    bool IsDate(ScalarExpression e) => Hint(e)?.Kind == K.DateTime;
    string DateSide(ScalarExpression e, bool date) => date && Hint(e)?.Kind != K.DateTime ? "tsql_convert('DATETIME', " + Expr(e) + ", NULL)" : Expr(e);

    string Cmp(ScalarExpression a, string op, ScalarExpression b)
    {
        bool da = IsDate(a), db = IsDate(b);
        return "(" + DateSide(a, db) + " " + op + " " + DateSide(b, da) + ")";
    }

    // ---------------- type hints ----------------
    public SqlT Hint(ScalarExpression e)
    {
        switch (e)
        {
            // Integer literals outside INT range are typed BIGINT here, whereas SQL Server types
            // them as DECIMAL.
            case IntegerLiteral i: return long.TryParse(i.Value, out var l) && (l > int.MaxValue || l < int.MinValue) ? SqlT.BigInt : SqlT.Int;
            case NumericLiteral n: { var p = n.Value.Split('.'); return new SqlT(K.Decimal, 0, (byte)Math.Max(1, n.Value.Replace(".", "").Replace("-", "").Length), (byte)(p.Length > 1 ? p[1].Length : 0)); }
            case RealLiteral: return SqlT.Float;
            case MoneyLiteral: return new SqlT(K.Decimal, 0, 19, 4);
            case StringLiteral s: return new SqlT(K.NVarChar, Math.Max(1, s.Value.Length));
            case BinaryLiteral: return SqlT.Bin;
            case VariableReference v: return F.TryType(v.Name);
            case GlobalVariableExpression g: return g.Name.ToUpperInvariant() == "@@IDENTITY" ? new SqlT(K.Decimal, 0, 38, 0) : g.Name.ToUpperInvariant() is "@@VERSION" or "@@SERVERNAME" ? SqlT.NVarChar : SqlT.Int;
            case ParenthesisExpression p: return Hint(p.Expression);
            case UnaryExpression u: return Hint(u.Expression);
            case CastCall c: return SqlT.Parse(TypeName(c.DataType));
            case ConvertCall c: return SqlT.Parse(TypeName(c.DataType));
            case TryCastCall c: return SqlT.Parse(TypeName(c.DataType));
            case TryConvertCall c: return SqlT.Parse(TypeName(c.DataType));
            case ColumnReferenceExpression c: return ColType(c);
            case ScalarSubquery sq: return sq.QueryExpression is QuerySpecification qs && qs.SelectElements.Count == 1 && qs.SelectElements[0] is SelectScalarExpression se ? Scoped(qs, () => Hint(se.Expression)) : null;
            case SearchedCaseExpression sc: return sc.WhenClauses.Select(w => Hint(w.ThenExpression)).FirstOrDefault(x => x != null) ?? Hint(sc.ElseExpression);
            case SimpleCaseExpression sc: return sc.WhenClauses.Select(w => Hint(w.ThenExpression)).FirstOrDefault(x => x != null) ?? Hint(sc.ElseExpression);
            case IIfCall ii: return Hint(ii.ThenExpression) ?? Hint(ii.ElseExpression);
            case CoalesceExpression co: return co.Expressions.Select(Hint).FirstOrDefault(x => x != null);
            case NullIfExpression ni: return Hint(ni.FirstExpression);
            case NextValueForExpression: return SqlT.BigInt;
            case LeftFunctionCall: case RightFunctionCall: return SqlT.NVarChar;
            case ParameterlessCall pc: return pc.ParameterlessCallType == ParameterlessCallType.CurrentTimestamp ? SqlT.DateTime : SqlT.NVarChar;
            case BinaryExpression b:
                {
                    var x = Hint(b.FirstExpression); var y = Hint(b.SecondExpression);
                    if (x?.Kind == K.NVarChar && y?.Kind == K.NVarChar && b.BinaryExpressionType == BinaryExpressionType.Add) return new SqlT(K.NVarChar, x.Len < 0 || y.Len < 0 ? -1 : x.Len + y.Len);
                    if (x?.Kind == K.NVarChar) x = y; if (y?.Kind == K.NVarChar) y = x;
                    if (x == null || y == null) return null;
                    if (x.Kind == K.DateTime || y.Kind == K.DateTime) return SqlT.DateTime;
                    if (x.Kind == K.Float || y.Kind == K.Float || x.Kind == K.Real || y.Kind == K.Real) return SqlT.Float;
                    // Every decimal result is typed DECIMAL(38, larger scale), whereas SQL Server
                    // derives precision and scale per operator: multiplying two DECIMAL(10,2)
                    // values gives DECIMAL(21,4) there and DECIMAL(38,2) here.
                    if (x.Kind == K.Decimal || y.Kind == K.Decimal) return new SqlT(K.Decimal, 0, 38, Math.Max(x.Kind == K.Decimal ? x.Scale : (byte)0, y.Kind == K.Decimal ? y.Scale : (byte)0));
                    return x.Kind == K.BigInt || y.Kind == K.BigInt ? SqlT.BigInt : SqlT.Int;
                }
            case FunctionCall f:
                {
                    var a = f.Parameters; SqlT H(int i) => i < a.Count ? Hint(a[i]) : null;
                    switch (f.FunctionName.Value.ToUpperInvariant())
                    {
                        case "GETDATE": case "SYSDATETIME": case "GETUTCDATE": case "SYSUTCDATETIME": case "DATEADD": case "EOMONTH": case "DATEFROMPARTS": return SqlT.DateTime;
                        case "COUNT": case "LEN": case "CHARINDEX": case "DATEPART": case "YEAR": case "MONTH": case "DAY": case "DATEDIFF": case "ISNUMERIC": case "ISDATE":
                        case "OBJECT_ID": case "DB_ID": case "ERROR_NUMBER": case "ERROR_SEVERITY": case "ERROR_STATE": case "ERROR_LINE": case "DATALENGTH": case "ASCII": case "UNICODE": return SqlT.Int;
                        case "COUNT_BIG": case "ROW_NUMBER": case "RANK": case "DENSE_RANK": return SqlT.BigInt;
                        case "NEWID": case "NEWSEQUENTIALID": return SqlT.Guid;
                        case "SCOPE_IDENTITY": case "IDENT_CURRENT": return new SqlT(K.Decimal, 0, 38, 0);
                        case "SUM": { var h = H(0); return h == null ? null : h.Kind == K.Decimal ? new SqlT(K.Decimal, 0, 38, h.Scale) : h.Kind is K.SmallInt or K.TinyInt or K.Bit ? SqlT.Int : h; }
                        // AVG over a decimal is typed with scale 6 whatever the input scale,
                        // whereas SQL Server uses the larger of the input scale and 6, so a
                        // DECIMAL(10,8) average keeps 8 places there.
                        case "AVG": { var h = H(0); return h == null ? null : h.Kind == K.Decimal ? new SqlT(K.Decimal, 0, 38, 6) : h; }
                        case "ISNULL": case "MIN": case "MAX": case "ABS": case "ROUND": case "FLOOR": case "CEILING": case "LAG": case "LEAD": return H(0) ?? H(1);
                        case "POWER": case "SQRT": return SqlT.Float;
                        case "UPPER": case "LOWER": case "LTRIM": case "RTRIM": case "TRIM": case "SUBSTRING": case "REPLACE": case "REPLICATE": case "SPACE": case "STUFF":
                        case "REVERSE": case "STR": case "FORMAT": case "CONCAT": case "STRING_AGG": case "CHAR": case "NCHAR": case "DATENAME": case "DB_NAME": case "ERROR_MESSAGE":
                        case "ERROR_PROCEDURE": case "USER_NAME": case "SUSER_SNAME": case "HOST_NAME": case "APP_NAME": return SqlT.NVarMax;
                    }
                    return null;
                }
        }
        return null;
    }

    /// <summary>The T-SQL types of a query's columns (null where unknown; null for all when a branch selects *), the
    /// branches of a UNION merged as SQL Server merges them.</summary>
    public List<SqlT> Types(QueryExpression q) => q switch
    {
        QueryParenthesisExpression p => Types(p.QueryExpression),
        BinaryQueryExpression b => Types(b.FirstQueryExpression) is { } x && Types(b.SecondQueryExpression) is { } y ? x.Zip(y, SqlT.Merge).ToList() : null,
        QuerySpecification qs when qs.SelectElements.All(e => e is SelectScalarExpression) => Scoped(qs, () => qs.SelectElements.Select(e => Hint(((SelectScalarExpression)e).Expression)).ToList()),
        _ => null
    };

    T Scoped<T>(QuerySpecification qs, Func<T> f)
    {
        PushScope(qs.FromClause); try { return f(); } finally { scopes.RemoveAt(scopes.Count - 1); }
    }

    SqlT ColType(ColumnReferenceExpression c)
    {
        if (c.MultiPartIdentifier == null) return null;
        var ids = c.MultiPartIdentifier.Identifiers; var col = ids.Last().Value;
        string qual = ids.Count > 1 ? ids[ids.Count - 2].Value : null;
        for (int i = scopes.Count - 1; i >= 0; i--)
            foreach (var kv in scopes[i])
                if (qual == null || kv.Key.Equals(qual, StringComparison.OrdinalIgnoreCase))
                {
                    var t = S.ColumnTypes(kv.Value);
                    if (t != null && t.TryGetValue(col, out var st)) return st;
                }
        return null;
    }

    void PushScope(FromClause from)
    {
        var d = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        void Walk(TableReference t)
        {
            switch (t)
            {
                case NamedTableReference n: d[n.Alias?.Value ?? n.SchemaObject.BaseIdentifier.Value] = Table(n.SchemaObject); break;
                case VariableTableReference v: d[v.Alias?.Value ?? v.Variable.Name] = "temp." + Q(v.Variable.Name); break;
                case JoinTableReference j: Walk(j.FirstTableReference); Walk(j.SecondTableReference); break;
                case JoinParenthesisTableReference jp: Walk(jp.Join); break;
            }
        }
        if (from != null) foreach (var t in from.TableReferences) Walk(t);
        scopes.Add(d);
    }
    public void PushTable(string alias, string table) => scopes.Add(new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase) { [alias] = table });

    // ---------------- queries ----------------
    string ctes = "";   // the statement's WITH clause so far, which a PIVOT's source may read
    /// <summary>The common table expressions of a statement (WITH x AS (...)) as SQLite's WITH clause.</summary>
    public string With(WithCtesAndXmlNamespaces w)
    {
        foreach (var c in w?.CommonTableExpressions ?? new List<CommonTableExpression>())
            ctes = (ctes == "" ? "WITH RECURSIVE " : ctes.TrimEnd() + ", ") + Q(c.ExpressionName.Value)
                + (c.Columns.Count > 0 ? " (" + string.Join(", ", c.Columns.Select(x => Q(x.Value))) + ")" : "") + " AS (" + Query(c.QueryExpression) + ") ";
        return ctes;
    }

    public string OrderBy(OrderByClause o) => "ORDER BY " + string.Join(", ", o.OrderByElements.Select(x => Expr(x.Expression) + (x.SortOrder == SortOrder.Descending ? " DESC" : "")));

    public string Query(QueryExpression q, bool top = false)
    {
        switch (q)
        {
            case QueryParenthesisExpression p: return Query(p.QueryExpression, top);
            case BinaryQueryExpression b:
                {
                    string Part(QueryExpression x, bool first)
                    {
                        var s = Query(x, top && first);
                        return x is QuerySpecification qs2 && (qs2.TopRowFilter != null || qs2.OrderByClause != null) || x is QueryParenthesisExpression ? "SELECT * FROM (" + s + ")" : s;
                    }
                    var op = b.BinaryQueryExpressionType switch { BinaryQueryExpressionType.Except => " EXCEPT ", BinaryQueryExpressionType.Intersect => " INTERSECT ", _ => b.All ? " UNION ALL " : " UNION " };
                    var sql = Part(b.FirstQueryExpression, true) + op + Part(b.SecondQueryExpression, false);
                    if (b.OrderByClause != null) sql += " " + OrderBy(b.OrderByClause);
                    if (top && Cols != null && Types(b) is { } ts && ts.Count == Cols.Count) foreach (var (oc, t) in Cols.Values.Zip(ts)) oc.Hint = t;
                    return sql;
                }
            case QuerySpecification qs:
                {
                    PushScope(qs.FromClause);
                    try
                    {
                        var sb = new StringBuilder("SELECT ");
                        if (qs.UniqueRowFilter == UniqueRowFilter.Distinct) sb.Append("DISTINCT ");
                        var els = new List<string>();
                        var (wt, wc) = (wrapTable, wrapCols); wrapTable = null; wrapCols = null;
                        foreach (var el in qs.SelectElements)
                        {
                            switch (el)
                            {
                                case SelectStarExpression st:
                                    els.Add(st.Qualifier == null ? "*" : Q(st.Qualifier.Identifiers.Last().Value) + ".*"); break;
                                case SelectScalarExpression se:
                                    {
                                        var x = Expr(se.Expression);
                                        if (wc != null && els.Count < wc.Count) x = Wrap(wt, wc[els.Count], x);
                                        string alias = se.ColumnName?.Value ?? (se.ColumnName?.ValueExpression as StringLiteral)?.Value;
                                        if (alias == null && se.Expression is ColumnReferenceExpression cr && cr.ColumnType == ColumnType.Regular) alias = cr.MultiPartIdentifier.Identifiers.Last().Value;
                                        string outName = alias ?? "__c" + noname++;
                                        if (top) { Cols ??= new(StringComparer.OrdinalIgnoreCase); Cols[outName] = new OutCol { Name = alias ?? "", Hint = Hint(se.Expression) }; }
                                        els.Add(x + " AS " + Q(outName));
                                        break;
                                    }
                                case SelectSetVariable sv:
                                    {
                                        var x = Expr(sv.Expression);
                                        if (sv.AssignmentKind != AssignmentKind.Equals) x = Compound(sv.AssignmentKind, Var(sv.Variable.Name), x);
                                        els.Add(x + " AS " + Q(sv.Variable.Name)); break;
                                    }
                            }
                        }
                        sb.Append(string.Join(", ", els));
                        if (qs.FromClause != null) sb.Append(" FROM ").Append(string.Join(", ", qs.FromClause.TableReferences.Select(TableRef)));
                        if (qs.WhereClause != null) sb.Append(" WHERE ").Append(Cond(qs.WhereClause.SearchCondition));
                        if (qs.GroupByClause != null)
                            sb.Append(" GROUP BY ").Append(string.Join(", ", qs.GroupByClause.GroupingSpecifications.OfType<ExpressionGroupingSpecification>().Select(g => Expr(g.Expression))));
                        if (qs.HavingClause != null) sb.Append(" HAVING ").Append(Cond(qs.HavingClause.SearchCondition));
                        if (qs.OrderByClause != null) sb.Append(' ').Append(OrderBy(qs.OrderByClause));
                        // TOP becomes a LIMIT of its expression alone, with PERCENT and WITH TIES
                        // not applied, so TOP 10 PERCENT returns 10 rows here, unlike SQL Server.
                        if (qs.TopRowFilter != null) sb.Append(" LIMIT ").Append(Expr(qs.TopRowFilter.Expression));
                        else if (qs.OffsetClause != null) sb.Append(" LIMIT ").Append(qs.OffsetClause.FetchExpression != null ? Expr(qs.OffsetClause.FetchExpression) : "-1").Append(" OFFSET ").Append(Expr(qs.OffsetClause.OffsetExpression));
                        return sb.ToString();
                    }
                    finally { scopes.RemoveAt(scopes.Count - 1); }
                }
        }
        throw new TsqlError(102, "The stand-in does not support this query: " + q.GetType().Name);
    }

    /// <summary>
    /// Only +=, -=, *= and /= apply their operator; %= and the bitwise compound assignments just
    /// take the right-hand value, whereas SQL Server applies them.
    /// </summary>
    public static string Compound(AssignmentKind k, string left, string right) => k switch
    {
        AssignmentKind.AddEquals => "tsql_add(" + left + ", " + right + ")", AssignmentKind.SubtractEquals => "(" + left + " - " + right + ")",
        AssignmentKind.MultiplyEquals => "(" + left + " * " + right + ")", AssignmentKind.DivideEquals => "(" + left + " / " + right + ")",
        _ => right
    };

    public string TableRef(TableReference t)
    {
        switch (t)
        {
            case NamedTableReference n:
                return Table(n.SchemaObject) + (n.Alias != null ? " AS " + Q(n.Alias.Value) : Id(n.SchemaObject.SchemaIdentifier) != null && Table(n.SchemaObject).Contains('.') ? " AS " + Q(Plain(n.SchemaObject)) : "");
            case VariableTableReference v: return "temp." + Q(v.Variable.Name) + (v.Alias != null ? " AS " + Q(v.Alias.Value) : "");
            case QueryDerivedTable d: return "(" + Query(d.QueryExpression) + ") AS " + Q(d.Alias.Value);
            case InlineDerivedTable v:
                return "(SELECT " + string.Join(", ", v.Columns.Select((c, i) => "column" + (i + 1) + " AS " + Q(c.Value))) + " FROM (VALUES "
                    + string.Join(", ", v.RowValues.Select(r => "(" + string.Join(", ", r.ColumnValues.Select(Expr)) + ")")) + ")) AS " + Q(v.Alias.Value);
            case PivotedTableReference p:
                {
                    // PIVOT as conditional aggregation: grouped by the source's other columns, one aggregate per IN value.
                    var src = TableRef(p.TableReference);
                    string Name(ColumnReferenceExpression c) => c.MultiPartIdentifier.Identifiers.Last().Value;
                    var pivot = Name(p.PivotColumn); var values = p.ValueColumns.Select(Name).ToList();
                    var keep = S.ColumnNames(ctes + "SELECT * FROM " + src + " LIMIT 0", Params).Where(c => !c.Equals(pivot, StringComparison.OrdinalIgnoreCase) && !values.Contains(c, StringComparer.OrdinalIgnoreCase)).Select(Q).ToList();
                    var agg = p.AggregateFunctionIdentifier.Identifiers.Last().Value.ToUpperInvariant() is "COUNT_BIG" ? "count" : p.AggregateFunctionIdentifier.Identifiers.Last().Value.ToLowerInvariant();
                    var cols = p.InColumns.Select(i => agg + "(CASE WHEN " + Q(pivot) + " = " + Lit(i.Value) + " COLLATE NOCASE"
                        + (double.TryParse(i.Value, NumberStyles.Float, CultureInfo.InvariantCulture, out _) ? " OR " + Q(pivot) + " = " + i.Value : "") + " THEN " + Q(values[0]) + " END) AS " + Q(i.Value));
                    return "(SELECT " + string.Join(", ", keep.Concat(cols)) + " FROM " + src + (keep.Count > 0 ? " GROUP BY " + string.Join(", ", keep) : "") + ") AS " + Q(p.Alias.Value);
                }
            case SchemaObjectFunctionTableReference fn:
                return S.TableFunction(Plain(fn.SchemaObject), fn.Parameters.Select(x => S.Eval(x, F)).ToList(), Params) + " AS " + Q(fn.Alias?.Value ?? Plain(fn.SchemaObject));
            case JoinParenthesisTableReference jp: return "(" + TableRef(jp.Join) + ")";
            case QualifiedJoin j:
                var kind = j.QualifiedJoinType switch
                {
                    QualifiedJoinType.LeftOuter => " LEFT JOIN ", QualifiedJoinType.RightOuter => " RIGHT JOIN ", QualifiedJoinType.FullOuter => " FULL JOIN ", _ => " JOIN "
                };
                return TableRef(j.FirstTableReference) + kind + TableRef(j.SecondTableReference) + " ON " + Cond(j.SearchCondition);
            case UnqualifiedJoin u:
                if (u.UnqualifiedJoinType == UnqualifiedJoinType.CrossJoin) return TableRef(u.FirstTableReference) + " CROSS JOIN " + TableRef(u.SecondTableReference);
                return TableRef(u.FirstTableReference) + (u.UnqualifiedJoinType == UnqualifiedJoinType.OuterApply ? " LEFT JOIN " : " JOIN ") + TableRef(u.SecondTableReference) + " ON 1";
        }
        throw new TsqlError(102, "The stand-in does not support this table source: " + t.GetType().Name);
    }

    // ---------------- DML ----------------
    (string table, string alias) Target(TableReference t, FromClause from)
    {
        if (from != null && t is NamedTableReference nt && nt.SchemaObject.SchemaIdentifier == null)
        {
            NamedTableReference hit = null;
            void Walk(TableReference x)
            {
                switch (x)
                {
                    case NamedTableReference n when n.Alias != null && n.Alias.Value.Equals(Plain(nt.SchemaObject), StringComparison.OrdinalIgnoreCase): hit = n; break;
                    case JoinTableReference j: Walk(j.FirstTableReference); Walk(j.SecondTableReference); break;
                    case JoinParenthesisTableReference jp: Walk(jp.Join); break;
                }
            }
            foreach (var x in from.TableReferences) Walk(x);
            if (hit != null) return (Table(hit.SchemaObject), hit.Alias.Value);
        }
        return Target(t);
    }

    (string table, string alias) Target(TableReference t) => t switch
    {
        NamedTableReference n => (Table(n.SchemaObject), n.Alias?.Value ?? Plain(n.SchemaObject)),
        VariableTableReference v => ("temp." + Q(v.Variable.Name), v.Variable.Name),
        _ => throw new TsqlError(102, "Unsupported DML target")
    };

    string Wrap(string table, string col, string value)
    {
        var types = S.ColumnTypes(table);
        if (types != null && types.TryGetValue(col, out var t) && (t.Kind == K.DateTime || t.Kind == K.Guid || t.Kind == K.Bit))
            return "tsql_convert(" + Lit(t.Kind == K.DateTime ? "DATETIME" : t.Kind == K.Guid ? "UNIQUEIDENTIFIER" : "BIT") + ", " + value + ", NULL)";
        return value;
    }

    public string Insert(InsertSpecification ins, out string table)
    {
        (table, _) = Target(ins.Target);
        var tbl = table;
        var cols = ins.Columns.Select(c => c.MultiPartIdentifier.Identifiers.Last().Value).ToList();
        if (cols.Count == 0) cols = S.InsertableColumns(table);
        var sb = new StringBuilder("INSERT INTO " + table);
        if (ins.InsertSource is ValuesInsertSource vs && vs.IsDefaultValues) return sb.Append(" DEFAULT VALUES").ToString();
        sb.Append(" (" + string.Join(", ", cols.Select(Q)) + ") ");
        switch (ins.InsertSource)
        {
            case ValuesInsertSource v:
                sb.Append("VALUES ").Append(string.Join(", ", v.RowValues.Select(r => "(" + string.Join(", ", r.ColumnValues.Select((x, i) =>
                    i < cols.Count && !(x is DefaultLiteral) ? Wrap(tbl, cols[i], Expr(x)) : "NULL")) + ")")));
                break;
            case SelectInsertSource s:
                wrapTable = tbl; wrapCols = cols;
                var q = Query(s.Select);
                sb.Append(q.StartsWith("SELECT") && !(s.Select is BinaryQueryExpression) ? q : "SELECT * FROM (" + q + ")");
                break;
            default: throw new TsqlError(102, "Unsupported INSERT source");
        }
        if (ins.OutputClause != null) sb.Append(" RETURNING ").Append(Output(ins.OutputClause));
        return sb.ToString();
    }

    /// <summary>
    /// The inserted. and deleted. prefixes are dropped and SQLite's RETURNING shows the row after
    /// the change, so in an UPDATE deleted.x gives the new value, whereas SQL Server gives the old
    /// one.
    /// </summary>
    string Output(OutputClause o) => string.Join(", ", o.SelectColumns.Select(el => el switch
    {
        SelectScalarExpression se when se.Expression is ColumnReferenceExpression c => Q(c.MultiPartIdentifier.Identifiers.Last().Value) + " AS " + Q(se.ColumnName?.Value ?? c.MultiPartIdentifier.Identifiers.Last().Value),
        SelectScalarExpression se => Expr(se.Expression) + (se.ColumnName != null ? " AS " + Q(se.ColumnName.Value) : ""),
        _ => "*"
    }));

    /// <summary>UPDATE/DELETE with FROM/JOIN/TOP become a rowid subquery over the full T-SQL FROM clause.</summary>
    string RowFilter(string table, string targetName, FromClause from, WhereClause where, TopRowFilter top, out string alias)
    {
        alias = null;
        if (from == null)
        {
            var w = where != null ? " WHERE " + Cond(where.SearchCondition) : "";
            if (top != null) return " WHERE rowid IN (SELECT rowid FROM " + table + w + " LIMIT " + Expr(top.Expression) + ")";
            return w;
        }
        // find the alias under which the target appears in FROM
        string found = null;
        void Walk(TableReference t)
        {
            switch (t)
            {
                case NamedTableReference n:
                    if ((n.Alias?.Value ?? Plain(n.SchemaObject)).Equals(targetName, StringComparison.OrdinalIgnoreCase) || (found == null && Plain(n.SchemaObject).Equals(targetName, StringComparison.OrdinalIgnoreCase)))
                        found = n.Alias?.Value ?? Plain(n.SchemaObject);
                    break;
                case VariableTableReference v: if ((v.Alias?.Value ?? v.Variable.Name).Equals(targetName, StringComparison.OrdinalIgnoreCase) || v.Variable.Name.Equals(targetName, StringComparison.OrdinalIgnoreCase)) found = v.Alias?.Value ?? v.Variable.Name; break;
                case JoinTableReference j: Walk(j.FirstTableReference); Walk(j.SecondTableReference); break;
                case JoinParenthesisTableReference jp: Walk(jp.Join); break;
            }
        }
        foreach (var t in from.TableReferences) Walk(t);
        var fromSql = string.Join(", ", from.TableReferences.Select(TableRef));
        if (found == null) { fromSql = table + " AS " + Q(targetName) + ", " + fromSql; found = targetName; }
        alias = found;
        return " WHERE rowid IN (SELECT " + Q(found) + ".rowid FROM " + fromSql + (where != null ? " WHERE " + Cond(where.SearchCondition) : "") + (top != null ? " LIMIT " + Expr(top.Expression) : "") + ")";
    }

    public string Update(UpdateSpecification u, out string table)
    {
        var (t, name) = Target(u.Target, u.FromClause); table = t;
        if (u.FromClause != null) PushScope(u.FromClause); else PushTable(name, t);
        try
        {
            var filter = RowFilter(t, name, u.FromClause, u.WhereClause, u.TopRowFilter, out var alias);
            var sets = new List<string>();
            foreach (var sc in u.SetClauses.OfType<AssignmentSetClause>())
            {
                if (sc.Column == null) throw new TsqlError(102, "UPDATE SET @variable is not supported by the stand-in");
                var col = sc.Column.MultiPartIdentifier.Identifiers.Last().Value;
                var val = Expr(sc.NewValue);
                if (sc.AssignmentKind != AssignmentKind.Equals) val = Compound(sc.AssignmentKind, Q(col), val);
                val = Wrap(t, col, val);
                if (alias != null)
                    val = "(SELECT " + val + " FROM " + string.Join(", ", u.FromClause.TableReferences.Select(TableRef)) + " WHERE " + Q(alias) + ".rowid = " + "\"__upd\".rowid" + (u.WhereClause != null ? " AND " + Cond(u.WhereClause.SearchCondition) : "") + ")";
                sets.Add(Q(col) + " = " + val);
            }
            var sql = "UPDATE " + t + (alias != null ? " AS \"__upd\"" : "") + " SET " + string.Join(", ", sets) + filter.Replace(" WHERE rowid IN", alias != null ? " WHERE \"__upd\".rowid IN" : " WHERE rowid IN");
            if (u.OutputClause != null) sql += " RETURNING " + Output(u.OutputClause);
            return sql;
        }
        finally { scopes.RemoveAt(scopes.Count - 1); }
    }

    public string Delete(DeleteSpecification d, out string table)
    {
        var (t, name) = Target(d.Target, d.FromClause); table = t;
        if (d.FromClause != null) PushScope(d.FromClause); else PushTable(name, t);
        try
        {
            var sql = "DELETE FROM " + t + RowFilter(t, name, d.FromClause, d.WhereClause, d.TopRowFilter, out _);
            if (d.OutputClause != null) sql += " RETURNING " + Output(d.OutputClause);
            return sql;
        }
        finally { scopes.RemoveAt(scopes.Count - 1); }
    }

    // ---------------- DDL ----------------
    public string CreateTable(string name, TableDefinition def, out long? seed)
    {
        seed = null;
        var pk = def.TableConstraints.OfType<UniqueConstraintDefinition>().FirstOrDefault(c => c.IsPrimaryKey);
        var identity = def.ColumnDefinitions.FirstOrDefault(c => c.IdentityOptions != null);
        var parts = new List<string>();
        foreach (var c in def.ColumnDefinitions)
        {
            if (c.ComputedColumnExpression != null) { parts.Add(Q(c.ColumnIdentifier.Value) + " AS (" + Expr(c.ComputedColumnExpression) + ")"); continue; }
            var tn = TypeName(c.DataType); var st = SqlT.Parse(tn);
            if (c == identity)
            {
                // The identity column always becomes SQLite's INTEGER PRIMARY KEY, so a PRIMARY
                // KEY declared on other columns is kept only as UNIQUE; SQL Server lets an
                // identity column sit beside a different primary key.
                parts.Add(Q(c.ColumnIdentifier.Value) + " INTEGER PRIMARY KEY AUTOINCREMENT");
                // Only the identity seed is kept and the increment is ignored, so IDENTITY(1, 5)
                // counts 1, 2, 3 here rather than 1, 6, 11.
                if (c.IdentityOptions.IdentitySeed != null && long.TryParse(Expr(c.IdentityOptions.IdentitySeed), out var sd) && sd != 1) seed = sd;
                continue;
            }
            var s = Q(c.ColumnIdentifier.Value) + " " + tn;
            // SQLite's NOCASE folds only ASCII letters, so 'É' and 'é' still differ here, whereas
            // SQL Server's case-insensitive collations treat them as equal.
            if (st?.Kind == K.NVarChar) s += " COLLATE NOCASE";
            foreach (var con in c.Constraints)
            {
                if (con is NullableConstraintDefinition nc && !nc.Nullable) s += " NOT NULL";
                if (con is UniqueConstraintDefinition uc) { if (uc.IsPrimaryKey && identity == null) s += " PRIMARY KEY"; else s += " UNIQUE"; }
                if (con is DefaultConstraintDefinition dc) s += " DEFAULT (" + Expr(dc.Expression) + ")";
            }
            if (c.DefaultConstraint != null) s += " DEFAULT (" + Expr(c.DefaultConstraint.Expression) + ")";
            parts.Add(s);
        }
        foreach (var uc in def.TableConstraints.OfType<UniqueConstraintDefinition>())
        {
            var cols = uc.Columns.Select(x => x.Column.MultiPartIdentifier.Identifiers.Last().Value).ToList();
            if (identity != null && cols.Count == 1 && cols[0].Equals(identity.ColumnIdentifier.Value, StringComparison.OrdinalIgnoreCase)) continue;
            parts.Add((uc.IsPrimaryKey && identity == null ? "PRIMARY KEY (" : "UNIQUE (") + string.Join(", ", cols.Select(Q)) + ")");
        }
        return "CREATE " + (name.StartsWith("#") || name.StartsWith("@") ? "TEMP " : "") + "TABLE " + Q(name) + " (" + string.Join(", ", parts) + ")";
    }

    public string AddColumn(string table, ColumnDefinition c)
    {
        var tn = TypeName(c.DataType);
        var s = "ALTER TABLE " + table + " ADD COLUMN " + Q(c.ColumnIdentifier.Value) + " " + tn + (SqlT.Parse(tn)?.Kind == K.NVarChar ? " COLLATE NOCASE" : "");
        var def = c.DefaultConstraint?.Expression ?? c.Constraints.OfType<DefaultConstraintDefinition>().FirstOrDefault()?.Expression;
        // A default that needs a tsql_ function, such as GETDATE(), becomes DEFAULT (NULL),
        // whereas SQL Server fills the new column with the evaluated default.
        if (def != null) { var d = Expr(def); s += " DEFAULT (" + (d.Contains("tsql_") ? "NULL" : d) + ")"; }
        // NOT NULL is kept only together with a default, so a NOT NULL column added without one
        // accepts NULLs here; SQL Server enforces it and refuses the ALTER if the table already
        // has rows.
        if (c.Constraints.OfType<NullableConstraintDefinition>().Any(n => !n.Nullable) && def != null) s += " NOT NULL";
        return s;
    }
}
