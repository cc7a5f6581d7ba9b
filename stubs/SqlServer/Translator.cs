// Stand-in for SQL Server: translates T-SQL (parsed with ScriptDom) to MariaDB SQL by rule, token by token,
// with rewrites hung on the syntax tree (functions, CONVERT/CAST, TOP, string +, PIVOT, T-SQL DDL).
using System.Globalization;
using System.Text;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServer;

enum StmtKind { Query, Dml, Other, Ddl, Noop, Use, If, Block }

/// <summary>One translated statement. Sql holds parameters as \u0001name\u0001 markers.</summary>
class Stmt
{
    public StmtKind Kind; public string Sql; public int CurCmd; public SqlType?[] Types; public string[] Names; public string Db;
    public Stmt Cond; public List<Stmt> Then, Else;
}

class SqlError(int number, string message, int line = 1) : Exception(message)
{
    public int Number = number, Line = line;
}

class Translator : TSqlFragmentVisitor
{
    public const char Mark = '\u0001';
    readonly IList<TSqlParserToken> toks;
    readonly IReadOnlyDictionary<string, SqlType> pars;
    readonly Func<string, string, SqlType?> column;
    readonly Func<string, List<string>> sourceColumns;
    readonly Dictionary<int, List<Rw>> rws = new();
    readonly Stack<TSqlFragment> scopes = new();
    readonly HashSet<int> names = new(), funcs = new();
    readonly Dictionary<string, SqlType> declared = new(StringComparer.OrdinalIgnoreCase);

    class Rw { public int End; public Func<string> Gen; public bool Active; }

    Translator(IList<TSqlParserToken> toks, IReadOnlyDictionary<string, SqlType> pars, Func<string, string, SqlType?> column, Func<string, List<string>> sourceColumns)
    {
        this.toks = toks; this.pars = pars; this.column = column; this.sourceColumns = sourceColumns;
    }

    /// <summary>Parses a T-SQL text (GO lines split batches) and translates each statement.</summary>
    public static List<Stmt> Translate(string sql, IReadOnlyDictionary<string, SqlType> pars, Func<string, string, SqlType?> column, Func<string, List<string>> sourceColumns)
    {
        var frag = new TSql160Parser(true).Parse(new StringReader(sql), out var errors);
        // Every parse error is reported as number 102 at the first error's line. SQL Server also
        // uses other numbers, such as 156 for a misplaced keyword.
        if (errors.Count > 0) throw new SqlError(102, errors[0].Message, errors[0].Line);
        var t = new Translator(frag.ScriptTokenStream, pars, column, sourceColumns);
        frag.Accept(t);
        return ((TSqlScript)frag).Batches.SelectMany(b => b.Statements).Select(t.Statement).ToList();
    }

    Stmt Statement(TSqlStatement s)
    {
        switch (s)
        {
            case SelectStatement sel when sel.Into == null && !(sel.QueryExpression is QuerySpecification q0 && q0.SelectElements.Any(e => e is SelectSetVariable)):
                return new Stmt { Kind = StmtKind.Query, Sql = Emit(s), CurCmd = 0xC1, Types = ResultTypes(sel.QueryExpression), Names = ResultNames(sel.QueryExpression) };
            case InsertStatement: return new Stmt { Kind = StmtKind.Dml, Sql = Emit(s), CurCmd = 0xC3 };
            case UpdateStatement: return new Stmt { Kind = StmtKind.Dml, Sql = Emit(s), CurCmd = 0xC5 };
            case DeleteStatement: return new Stmt { Kind = StmtKind.Dml, Sql = Emit(s), CurCmd = 0xC4 };
            case SetVariableStatement: return new Stmt { Kind = StmtKind.Other, Sql = Emit(s) };
            // These SET options, PRINT and ALTER TABLE … CHECK/NOCHECK CONSTRAINT do nothing in
            // this stub. SQL Server applies them: SET ROWCOUNT limits rows, PRINT sends a message
            // and NOCHECK disables a constraint.
            case SetOnOffStatement: case SetCommandStatement: case SetTextSizeStatement: case SetTransactionIsolationLevelStatement: case SetRowCountStatement:
            case PrintStatement: case AlterTableConstraintModificationStatement:
                return new Stmt { Kind = StmtKind.Noop };
            case DeclareVariableStatement d:
                foreach (var v in d.Declarations) if (TypeOf(v.DataType) is { } dt) declared[v.VariableName.Value] = dt;
                // Declared variables become MariaDB user variables, which live for the whole
                // connection. In SQL Server a variable exists only within its batch.
                return new Stmt { Kind = StmtKind.Block, Then = d.Declarations.Select(v => new Stmt { Kind = StmtKind.Other, Sql = $"SET {v.VariableName.Value} = {(v.Value == null ? "NULL" : Emit(v.Value))}" }).ToList() };
            case BeginTransactionStatement: return new Stmt { Kind = StmtKind.Other, Sql = "START TRANSACTION" };
            case CommitTransactionStatement: return new Stmt { Kind = StmtKind.Other, Sql = "COMMIT" };
            case RollbackTransactionStatement: return new Stmt { Kind = StmtKind.Other, Sql = "ROLLBACK" };
            case UseStatement u: return new Stmt { Kind = StmtKind.Use, Db = u.DatabaseName.Value };
            case DropDatabaseStatement d: return new Stmt { Kind = StmtKind.Ddl, Sql = Emit(s), Db = d.Databases[0].Value };
            case BeginEndBlockStatement b: return new Stmt { Kind = StmtKind.Block, Then = b.StatementList.Statements.Select(Statement).ToList() };
            case IfStatement i:
                return new Stmt
                {
                    Kind = StmtKind.If, Cond = new Stmt { Kind = StmtKind.Query, Sql = $"SELECT CASE WHEN {Emit(i.Predicate)} THEN 1 ELSE 0 END" },
                    Then = new() { Statement(i.ThenStatement) }, Else = i.ElseStatement == null ? new() : new() { Statement(i.ElseStatement) }
                };
            case AlterTableAddTableElementStatement a when a.Definition.TableConstraints.Count == 1 && a.Definition.TableConstraints[0] is DefaultConstraintDefinition dc && dc.Column != null:
                return new Stmt { Kind = StmtKind.Ddl, Sql = $"ALTER TABLE {Emit(a.SchemaObjectName)} ALTER COLUMN {Emit(dc.Column)} SET DEFAULT ({Emit(dc.Expression)})" };
            case CreateTableStatement: case AlterTableStatement: case CreateIndexStatement: case DropTableStatement: case DropIndexStatement:
            case CreateViewStatement: case DropViewStatement: case AlterViewStatement:
                return new Stmt { Kind = StmtKind.Ddl, Sql = Emit(s) };
            default: return new Stmt { Kind = StmtKind.Other, Sql = Emit(s) };
        }
    }

    // ---- emission ----

    string Emit(TSqlFragment f) => Emit(f.FirstTokenIndex, f.LastTokenIndex).Trim().TrimEnd(';');

    string Emit(int from, int to)
    {
        var sb = new StringBuilder();
        for (int i = from; i <= to; i++)
        {
            if (rws.TryGetValue(i, out var list))
            {
                var r = list.Where(x => !x.Active && x.End <= to).OrderByDescending(x => x.End).FirstOrDefault();
                if (r != null) { r.Active = true; sb.Append(r.Gen()); r.Active = false; i = r.End; continue; }
            }
            var t = toks[i];
            if (sb.Length > 0 && IsWord(sb[^1]) && t.Text.Length > 0 && IsWord(t.Text[0])) sb.Append(' ');
            switch (t.TokenType)
            {
                case TSqlTokenType.SingleLineComment: case TSqlTokenType.MultilineComment: sb.Append(' '); break;
                case TSqlTokenType.QuotedIdentifier: case TSqlTokenType.Identifier:
                    if (IsDbo(i)) { i = Next(i); break; }
                    sb.Append(names.Contains(i) && !funcs.Contains(i) || t.TokenType == TSqlTokenType.QuotedIdentifier ? Ident(t) : t.Text); break;
                case TSqlTokenType.UnicodeStringLiteral: sb.Append(t.Text, 1, t.Text.Length - 1); break;
                case TSqlTokenType.Variable:
                    sb.Append(pars.ContainsKey(t.Text) ? Mark + t.Text + Mark : t.Text); break;
                case TSqlTokenType.Clustered: case TSqlTokenType.NonClustered: break;
                case TSqlTokenType.With when Next(i) <= to && toks[Next(i)].Text.ToUpperInvariant() is "CHECK" or "NOCHECK": i = Next(i); break;
                default:
                    if (t.Text.Equals("ROWGUIDCOL", StringComparison.OrdinalIgnoreCase)) break;
                    sb.Append(t.Text); break;
            }
        }
        return sb.ToString();
    }

    static bool IsWord(char c) => char.IsLetterOrDigit(c) || c == '_';
    static string Ident(TSqlParserToken t) => "`" + (t.TokenType == TSqlTokenType.QuotedIdentifier ? t.Text[1..^1] : t.Text) + "`";
    static string Q(string name) => "`" + name + "`";

    int Next(int i) { do i++; while (i < toks.Count && toks[i].TokenType is TSqlTokenType.WhiteSpace or TSqlTokenType.SingleLineComment or TSqlTokenType.MultilineComment); return i; }
    int Prev(int i) { do i--; while (i > 0 && toks[i].TokenType is TSqlTokenType.WhiteSpace or TSqlTokenType.SingleLineComment or TSqlTokenType.MultilineComment); return i; }

    bool IsDbo(int i)
    {
        var t = toks[i];
        var name = t.TokenType == TSqlTokenType.QuotedIdentifier ? t.Text[1..^1] : t.Text;
        return name.Equals("dbo", StringComparison.OrdinalIgnoreCase) && i + 1 < toks.Count && toks[i + 1].TokenType == TSqlTokenType.Dot;
    }

    void Rewrite(int from, int to, Func<string> gen)
    {
        if (from < 0 || to < from) return;
        if (!rws.TryGetValue(from, out var list)) rws[from] = list = new();
        list.Add(new Rw { End = to, Gen = gen });
    }
    void Rewrite(TSqlFragment f, Func<string> gen) => Rewrite(f.FirstTokenIndex, f.LastTokenIndex, gen);

    /// <summary>Drops "[KEYWORD] [(] first … last [)]", e.g. WITH (PAD_INDEX = OFF, …), ON [PRIMARY] or (NOLOCK).</summary>
    void Drop(TSqlFragment first, TSqlFragment last, bool parens)
    {
        if (first == null) return;
        int from = first.FirstTokenIndex, to = last.LastTokenIndex;
        if (parens) { from = Prev(from); to = Next(to); }
        int k = Prev(from);
        Rewrite(k, to, () => names.Contains(k) ? Ident(toks[k]) + " " : " ");
    }

    string Args(IList<ScalarExpression> a, int skip = 0) => string.Join(", ", a.Skip(skip).Select(Emit));

    // ---- rewrites ----

    public override void ExplicitVisit(QuerySpecification node) { scopes.Push(node); base.ExplicitVisit(node); scopes.Pop(); }
    public override void ExplicitVisit(UpdateSpecification node) { scopes.Push(node); base.ExplicitVisit(node); scopes.Pop(); }
    public override void ExplicitVisit(DeleteSpecification node) { scopes.Push(node); base.ExplicitVisit(node); scopes.Pop(); }

    public override void Visit(QuerySpecification q)
    {
        if (q.TopRowFilter is not { } top) return;
        Rewrite(top, () => " ");
        var n = top.Expression;
        while (n is ParenthesisExpression p) n = p.Expression;
        // TOP … PERCENT only loses its TOP clause, so all rows come back, and WITH TIES is
        // ignored. SQL Server returns that share of the rows.
        if (!top.Percent) Rewrite(q, () => Emit(q) + " LIMIT " + Emit(n));
    }

    public override void Visit(Identifier i) => names.Add(i.FirstTokenIndex);

    public override void Visit(InPredicate p)
    {
        // MariaDB takes no LIMIT in an IN subquery, but does in a derived table.
        if (p.Subquery?.QueryExpression is QuerySpecification { TopRowFilter: not null } q) Rewrite(q, () => $"SELECT * FROM ({Emit(q)}) AS `__in`");
    }

    public override void Visit(SelectSetVariable v) => Rewrite(v, () => $"{v.Variable.Name} := {Emit(v.Expression)}");

    public override void Visit(ValuesInsertSource v)
    {
        if (v.IsDefaultValues) Rewrite(v, () => "VALUES ()");
    }

    public override void Visit(FunctionCall f)
    {
        funcs.Add(f.FunctionName.FirstTokenIndex);
        var a = f.Parameters;
        switch (f.FunctionName.Value.ToUpperInvariant())
        {
            case "ISNULL": Rewrite(f, () => $"IFNULL({Args(a)})"); break;
            case "GETDATE": Rewrite(f, () => "NOW(3)"); break;
            case "GETUTCDATE": Rewrite(f, () => "UTC_TIMESTAMP(3)"); break;
            case "SYSDATETIME": Rewrite(f, () => "NOW(6)"); break;
            case "NEWID": Rewrite(f, () => "UUID()"); break;
            case "LEN": Rewrite(f, () => $"CHAR_LENGTH(RTRIM({Emit(a[0])}))"); break;
            case "DATALENGTH": Rewrite(f, () => $"OCTET_LENGTH({Emit(a[0])})"); break;
            case "CHARINDEX": Rewrite(f, () => $"LOCATE({Args(a)})"); break;
            case "SQUARE": Rewrite(f, () => $"POW({Emit(a[0])}, 2)"); break;
            case "COUNT_BIG": Rewrite(f.FunctionName, () => "COUNT"); break;
            case "REPLICATE": Rewrite(f.FunctionName, () => "REPEAT"); break;
            case "STUFF": Rewrite(f.FunctionName, () => "INSERT"); break;
            // SCOPE_IDENTITY, IDENT_CURRENT and @@IDENTITY all give the session's last inserted
            // id. In SQL Server, IDENT_CURRENT gives the named table's last identity from any
            // session, and @@IDENTITY also counts inserts made by triggers.
            case "SCOPE_IDENTITY": case "IDENT_CURRENT": Rewrite(f, () => Mark + "@__identity" + Mark); break;
            case "OBJECT_ID":
                // OBJECT_ID gives 1 when a table or view of that name exists in the current
                // database and NULL otherwise, instead of SQL Server's object id.
                Rewrite(f, () => $"(SELECT 1 FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = '{ObjectName(a[0])}')"); break;
            case "DATEADD":
                Rewrite(f, () =>
                {
                    var (unit, mul) = Unit(a[0]);
                    return $"DATE_ADD({Emit(a[2])}, INTERVAL TRUNCATE({Emit(a[1])}, 0){mul} {unit})";
                });
                break;
            case "DATEPART":
                Rewrite(f, () => Unit(a[0]).unit switch
                {
                    "DAYOFYEAR" => $"DAYOFYEAR({Emit(a[1])})", "WEEKDAY" => $"DAYOFWEEK({Emit(a[1])})", "WEEK" => $"WEEK({Emit(a[1])})",
                    "MICROSECOND" => $"(MICROSECOND({Emit(a[1])}) DIV 1000)", var u => $"EXTRACT({u} FROM {Emit(a[1])})"
                });
                break;
            case "DATEDIFF":
                Rewrite(f, () =>
                {
                    string x = Emit(a[1]), y = Emit(a[2]);
                    // Units other than DAY, MONTH and YEAR use TIMESTAMPDIFF, which counts whole
                    // elapsed units, while SQL Server counts boundaries crossed. For example,
                    // DATEDIFF(hour, '10:59', '11:00') is 1 in SQL Server and 0 here.
                    return Unit(a[0]).unit switch
                    {
                        "DAY" => $"DATEDIFF({y}, {x})", "YEAR" => $"(YEAR({y}) - YEAR({x}))",
                        "MICROSECOND" => $"(TIMESTAMPDIFF(MICROSECOND, {x}, {y}) DIV 1000)",
                        "MONTH" => $"((YEAR({y}) * 12 + MONTH({y})) - (YEAR({x}) * 12 + MONTH({x})))",
                        var u => $"TIMESTAMPDIFF({u}, {x}, {y})"
                    };
                });
                break;
        }
    }

    static string ObjectName(ScalarExpression e) => e is StringLiteral s ? s.Value.Split('.')[^1].Trim('[', ']') : "";

    static (string unit, string mul) Unit(ScalarExpression e)
    {
        // An unknown date part falls back to DAY here, where SQL Server rejects it.
        return e.ScriptTokenStream[e.FirstTokenIndex].Text.Trim('[', ']').ToLowerInvariant() switch
        {
            "year" or "yy" or "yyyy" => ("YEAR", ""), "quarter" or "qq" or "q" => ("QUARTER", ""), "month" or "mm" or "m" => ("MONTH", ""),
            "dayofyear" or "dy" or "y" => ("DAYOFYEAR", ""), "week" or "wk" or "ww" => ("WEEK", ""), "weekday" or "dw" or "w" => ("WEEKDAY", ""),
            "hour" or "hh" => ("HOUR", ""), "minute" or "mi" or "n" => ("MINUTE", ""), "second" or "ss" or "s" => ("SECOND", ""),
            "millisecond" or "ms" => ("MICROSECOND", " * 1000"), _ => ("DAY", "")
        };
    }

    public override void Visit(GlobalVariableExpression g)
    {
        switch (g.Name.ToUpperInvariant())
        {
            case "@@ROWCOUNT": Rewrite(g, () => Mark + "@__rowcount" + Mark); break;
            case "@@IDENTITY": Rewrite(g, () => Mark + "@__identity" + Mark); break;
            case "@@VERSION": Rewrite(g, () => "VERSION()"); break;
            case "@@DATEFIRST": Rewrite(g, () => "7"); break;
            case "@@SPID": Rewrite(g, () => "CONNECTION_ID()"); break;
        }
    }

    /// <summary>
    /// The style argument of CONVERT is ignored, so CONVERT(varchar, d, 112) does not give the
    /// yyyymmdd text SQL Server gives.
    /// </summary>
    public override void Visit(ConvertCall c) => Rewrite(c, () => Cast(Emit(c.Parameter), c.DataType));
    public override void Visit(CastCall c) => Rewrite(c, () => Cast(Emit(c.Parameter), c.DataType));
    /// <summary>
    /// TRY_CONVERT and TRY_CAST become plain CAST, so a value that cannot be converted does not
    /// give NULL as it does in SQL Server.
    /// </summary>
    public override void Visit(TryConvertCall c) => Rewrite(c, () => Cast(Emit(c.Parameter), c.DataType));
    public override void Visit(TryCastCall c) => Rewrite(c, () => Cast(Emit(c.Parameter), c.DataType));

    static string Cast(string e, DataTypeReference d)
    {
        var t = TypeOf(d);
        if (t == null) return e;
        var v = t.Value;
        return v.Kind switch
        {
            TdsKind.Bit => $"(({e}) <> 0)",
            TdsKind.Int => $"CAST({e} AS {(v.Len == 1 ? "UNSIGNED" : "SIGNED")})",
            TdsKind.Decimal => $"CAST({e} AS DECIMAL({v.Prec}, {v.Scale}))",
            TdsKind.Float => $"CAST({e} AS {(v.Len == 4 ? "FLOAT" : "DOUBLE")})",
            TdsKind.DateTime => $"CAST({e} AS DATETIME(3))",
            TdsKind.DateTime2 => $"CAST({e} AS DATETIME(6))",
            TdsKind.Date => $"CAST({e} AS DATE)",
            TdsKind.Time => $"CAST({e} AS TIME(6))",
            TdsKind.Guid => $"CAST({e} AS CHAR(36))",
            TdsKind.NVarChar => v.Len > 0 ? $"CAST({e} AS CHAR({v.Len}))" : $"CAST({e} AS CHAR)",
            _ => v.Len > 0 ? $"CAST({e} AS BINARY({v.Len}))" : $"CAST({e} AS BINARY)"
        };
    }

    /// <summary>The SQL Server type a T-SQL type name stands for.</summary>
    static SqlType? TypeOf(DataTypeReference d)
    {
        if (d is XmlDataTypeReference) return SqlType.NVarMax;
        if (d is not SqlDataTypeReference s) return d?.Name.BaseIdentifier.Value.ToLowerInvariant() == "sysname" ? new SqlType(TdsKind.NVarChar, 128) : null;
        int P(int i, int def) => s.Parameters.Count > i ? (s.Parameters[i] is MaxLiteral ? -1 : int.Parse(s.Parameters[i].Value, CultureInfo.InvariantCulture)) : def;
        return s.SqlDataTypeOption switch
        {
            SqlDataTypeOption.Int => SqlType.Int, SqlDataTypeOption.BigInt => SqlType.BigInt,
            SqlDataTypeOption.SmallInt => new SqlType(TdsKind.Int, 2), SqlDataTypeOption.TinyInt => new SqlType(TdsKind.Int, 1),
            SqlDataTypeOption.Bit => SqlType.Bit,
            SqlDataTypeOption.Decimal or SqlDataTypeOption.Numeric => new SqlType(TdsKind.Decimal, 0, (byte)P(0, 18), (byte)P(1, 0)),
            SqlDataTypeOption.Money => new SqlType(TdsKind.Decimal, 0, 19, 4), SqlDataTypeOption.SmallMoney => new SqlType(TdsKind.Decimal, 0, 10, 4),
            SqlDataTypeOption.Float => new SqlType(TdsKind.Float, P(0, 53) <= 24 ? 4 : 8), SqlDataTypeOption.Real => new SqlType(TdsKind.Float, 4),
            SqlDataTypeOption.DateTime or SqlDataTypeOption.SmallDateTime => new SqlType(TdsKind.DateTime),
            SqlDataTypeOption.DateTime2 or SqlDataTypeOption.DateTimeOffset => new SqlType(TdsKind.DateTime2),
            SqlDataTypeOption.Date => new SqlType(TdsKind.Date), SqlDataTypeOption.Time => new SqlType(TdsKind.Time),
            SqlDataTypeOption.UniqueIdentifier => new SqlType(TdsKind.Guid),
            SqlDataTypeOption.Char or SqlDataTypeOption.NChar or SqlDataTypeOption.VarChar or SqlDataTypeOption.NVarChar => new SqlType(TdsKind.NVarChar, P(0, s.SqlDataTypeOption is SqlDataTypeOption.Char or SqlDataTypeOption.NChar ? 1 : 30)),
            SqlDataTypeOption.Text or SqlDataTypeOption.NText => SqlType.NVarMax,
            SqlDataTypeOption.Binary or SqlDataTypeOption.VarBinary => new SqlType(TdsKind.VarBinary, P(0, 30)),
            SqlDataTypeOption.Image => new SqlType(TdsKind.VarBinary, -1),
            SqlDataTypeOption.Timestamp or SqlDataTypeOption.Rowversion => new SqlType(TdsKind.VarBinary, 8),
            _ => null
        };
    }

    /// <summary>The MariaDB column type for a T-SQL column type.</summary>
    static string ColumnType(DataTypeReference d)
    {
        var t = TypeOf(d) ?? SqlType.NVarMax;
        bool fixedLen = d is SqlDataTypeReference s && s.SqlDataTypeOption is SqlDataTypeOption.Char or SqlDataTypeOption.NChar or SqlDataTypeOption.Binary;
        return t.Kind switch
        {
            TdsKind.Int => t.Len switch { 1 => "TINYINT UNSIGNED", 2 => "SMALLINT", 4 => "INT", _ => "BIGINT" },
            TdsKind.Bit => "TINYINT(1)",
            TdsKind.Decimal => $"DECIMAL({t.Prec}, {t.Scale})",
            TdsKind.Float => t.Len == 4 ? "FLOAT" : "DOUBLE",
            TdsKind.DateTime => "DATETIME(3)", TdsKind.DateTime2 => "DATETIME(6)", TdsKind.Date => "DATE", TdsKind.Time => "TIME(6)",
            TdsKind.Guid => "CHAR(36)",
            TdsKind.NVarChar => t.Len < 0 ? "LONGTEXT" : $"{(fixedLen ? "CHAR" : "VARCHAR")}({t.Len})",
            _ => t.Len < 0 ? "LONGBLOB" : $"{(fixedLen ? "BINARY" : "VARBINARY")}({t.Len})"
        };
    }

    public override void Visit(BinaryExpression b)
    {
        // The operator is rewritten only when a side's type is inferred. If neither side of +
        // infers as a string, it stays a numeric addition in MariaDB. If the two sides of / do not
        // both infer as integers, MariaDB's / gives a decimal, where SQL Server would divide
        // integers to an integer.
        if (b.BinaryExpressionType == BinaryExpressionType.Add && (Infer(b.FirstExpression)?.IsString == true || Infer(b.SecondExpression)?.IsString == true))
            Rewrite(b, () => $"CONCAT({Emit(b.FirstExpression)}, {Emit(b.SecondExpression)})");
        else if (b.BinaryExpressionType == BinaryExpressionType.Divide && Infer(b.FirstExpression)?.Kind == TdsKind.Int && Infer(b.SecondExpression)?.Kind == TdsKind.Int)
            Rewrite(b, () => $"({Emit(b.FirstExpression)} DIV {Emit(b.SecondExpression)})");
    }

    public override void Visit(NamedTableReference n)
    {
        if (n.TableHints.Count > 0) Drop(n.TableHints[0], n.TableHints[^1], true);
    }

    public override void Visit(PivotedTableReference p) => Rewrite(p, () =>
    {
        string src = Emit(p.TableReference), pcol = p.PivotColumn.MultiPartIdentifier.Identifiers[^1].Value;
        string vcol = p.ValueColumns[0].MultiPartIdentifier.Identifiers[^1].Value, agg = p.AggregateFunctionIdentifier.Identifiers[^1].Value;
        var groups = sourceColumns($"SELECT * FROM {src} LIMIT 0").Where(c => !c.Equals(pcol, StringComparison.OrdinalIgnoreCase) && !c.Equals(vcol, StringComparison.OrdinalIgnoreCase)).Select(Q).ToList();
        var cols = groups.Concat(p.InColumns.Select(v => $"{agg}(CASE WHEN {Q(pcol)} = '{v.Value.Replace("'", "''")}' THEN {Q(vcol)} END) AS {Q(v.Value)}"));
        return $"(SELECT {string.Join(", ", cols)} FROM {src}{(groups.Count > 0 ? " GROUP BY " + string.Join(", ", groups) : "")}) AS {Q(p.Alias.Value)}";
    });

    // DDL: column types, IDENTITY, COLLATE, named DEFAULT constraints, index options and filegroups.
    public override void Visit(ColumnDefinition c)
    {
        if (c.DataType != null) Rewrite(c.DataType, () => ColumnType(c.DataType));
        // The IDENTITY seed and increment are dropped, so MariaDB's auto-increment numbering
        // applies instead of, say, the start and step of IDENTITY(100, 5).
        if (c.IdentityOptions != null) Rewrite(c.IdentityOptions, () => "AUTO_INCREMENT");
        if (c.Collation != null) Drop(c.Collation, c.Collation, false);
        // The DEFAULT constraint's name is dropped, so it cannot later be altered or dropped by
        // that name as in SQL Server.
        if (c.DefaultConstraint?.ConstraintIdentifier is { } id) Rewrite(c.DefaultConstraint.FirstTokenIndex, id.LastTokenIndex, () => " ");
    }

    public override void Visit(UniqueConstraintDefinition u)
    {
        if (u.IndexOptions.Count > 0) Drop(u.IndexOptions[0], u.IndexOptions[^1], true);
        Drop(u.OnFileGroupOrPartitionScheme, u.OnFileGroupOrPartitionScheme, false);
    }

    public override void Visit(CreateTableStatement t)
    {
        Drop(t.OnFileGroupOrPartitionScheme, t.OnFileGroupOrPartitionScheme, false);
        Drop(t.TextImageOn, t.TextImageOn, false);
    }

    public override void Visit(CreateIndexStatement c)
    {
        if (c.IndexOptions.Count > 0) Drop(c.IndexOptions[0], c.IndexOptions[^1], true);
        if (c.IncludeColumns.Count > 0) Drop(c.IncludeColumns[0], c.IncludeColumns[^1], true);
        Drop(c.OnFileGroupOrPartitionScheme, c.OnFileGroupOrPartitionScheme, false);
        // A filtered index loses its WHERE clause and covers every row, so a filtered unique index
        // enforces uniqueness across the whole table, unlike in SQL Server.
        Drop(c.FilterPredicate, c.FilterPredicate, false);
    }

    // ---- result types ----

    static QuerySpecification Scalars(QueryExpression q)
    {
        while (q is BinaryQueryExpression or QueryParenthesisExpression) q = q is BinaryQueryExpression b ? b.FirstQueryExpression : ((QueryParenthesisExpression)q).QueryExpression;
        return q is QuerySpecification s && s.SelectElements.All(e => e is SelectScalarExpression) ? s : null;
    }

    /// <summary>Column names: SQL Server leaves an expression without an alias unnamed (null: MariaDB's name).</summary>
    static string[] ResultNames(QueryExpression q) => Scalars(q)?.SelectElements.Cast<SelectScalarExpression>()
        .Select(e => e.ColumnName?.Value ?? (e.Expression is ColumnReferenceExpression ? null : "")).ToArray();

    SqlType?[] ResultTypes(QueryExpression q)
    {
        var s = Scalars(q);
        if (s == null) return null;
        scopes.Push(s);
        try { return s.SelectElements.Select(e => Infer(((SelectScalarExpression)e).Expression)).ToArray(); }
        finally { scopes.Pop(); }
    }

    /// <summary>The SQL Server type of an expression where it follows from the expression, or null.</summary>
    SqlType? Infer(ScalarExpression e)
    {
        switch (e)
        {
            case ParenthesisExpression p: return Infer(p.Expression);
            case UnaryExpression u: return Infer(u.Expression);
            case IntegerLiteral i: return long.TryParse(i.Value, out var n) && n is <= int.MaxValue and >= int.MinValue ? SqlType.Int : SqlType.BigInt;
            case StringLiteral s: return new SqlType(TdsKind.NVarChar, Math.Max(1, s.Value.Length));
            case VariableReference v: return pars.TryGetValue(v.Name, out var pt) || declared.TryGetValue(v.Name, out pt) ? pt : null;
            case GlobalVariableExpression g: return g.Name.Equals("@@ROWCOUNT", StringComparison.OrdinalIgnoreCase) ? SqlType.Int : null;
            case ConvertCall c: return TypeOf(c.DataType);
            case CastCall c: return TypeOf(c.DataType);
            case TryConvertCall c: return TypeOf(c.DataType);
            case LeftFunctionCall or RightFunctionCall: return SqlType.NVarMax;
            case SearchedCaseExpression c: return Infer(c.WhenClauses[0].ThenExpression) ?? (c.ElseExpression == null ? null : Infer(c.ElseExpression));
            case SimpleCaseExpression c: return Infer(c.WhenClauses[0].ThenExpression) ?? (c.ElseExpression == null ? null : Infer(c.ElseExpression));
            case CoalesceExpression c: return Infer(c.Expressions[0]);
            case ScalarSubquery q: { var t = ResultTypes(q.QueryExpression); return t?.Length > 0 ? t[0] : null; }
            case BinaryExpression b:
                {
                    SqlType? l = Infer(b.FirstExpression), r = Infer(b.SecondExpression);
                    if (b.BinaryExpressionType == BinaryExpressionType.Add && (l?.IsString == true || r?.IsString == true)) return SqlType.NVarMax;
                    if (l?.Kind == TdsKind.Int && r?.Kind == TdsKind.Int) return l.Value.Len == 8 || r.Value.Len == 8 ? SqlType.BigInt : SqlType.Int;
                    return null;
                }
            case FunctionCall f:
                {
                    var a = f.Parameters;
                    switch (f.FunctionName.Value.ToUpperInvariant())
                    {
                        case "COUNT": case "LEN": case "CHARINDEX": case "DATEPART": case "DATEDIFF": case "YEAR": case "MONTH": case "DAY": case "DATALENGTH": return SqlType.Int;
                        case "COUNT_BIG": return SqlType.BigInt;
                        case "SUM": case "MIN": case "MAX": case "AVG": case "ABS": case "ROUND": case "FLOOR": case "CEILING":
                            return a.Count > 0 && Infer(a[0]) is { } t && t.Kind != TdsKind.Bit ? t : null;
                        case "ISNULL": case "COALESCE": return a.Count > 0 ? Infer(a[0]) ?? Infer(a[^1]) : null;
                        case "DATEADD": return a.Count == 3 ? Infer(a[2]) : null;
                        case "GETDATE": case "GETUTCDATE": return new SqlType(TdsKind.DateTime);
                        case "NEWID": return new SqlType(TdsKind.Guid);
                        case "SCOPE_IDENTITY": return new SqlType(TdsKind.Decimal, 0, 38, 0);
                        case "SUBSTRING": case "UPPER": case "LOWER": case "LTRIM": case "RTRIM": case "REPLACE": case "REVERSE": case "STUFF": case "REPLICATE": case "SPACE":
                            return SqlType.NVarMax;
                    }
                    return null;
                }
            case ColumnReferenceExpression c when c.MultiPartIdentifier != null:
                {
                    var ids = c.MultiPartIdentifier.Identifiers;
                    string col = ids[^1].Value, alias = ids.Count > 1 ? ids[^2].Value : null;
                    foreach (var scope in scopes)
                        foreach (var (name, table, derived) in Sources(scope))
                        {
                            if (alias != null && !alias.Equals(name, StringComparison.OrdinalIgnoreCase)) continue;
                            if (table != null && column(table, col) is { } t) return t;
                            if (derived is QuerySpecification d)
                                foreach (var el in d.SelectElements.OfType<SelectScalarExpression>())
                                {
                                    string elName = el.ColumnName?.Value ?? (el.Expression as ColumnReferenceExpression)?.MultiPartIdentifier?.Identifiers[^1].Value;
                                    if (col.Equals(elName, StringComparison.OrdinalIgnoreCase)) { scopes.Push(d); try { return Infer(el.Expression); } finally { scopes.Pop(); } }
                                }
                        }
                    return null;
                }
        }
        return null;
    }

    static IEnumerable<(string name, string table, QueryExpression derived)> Sources(TSqlFragment scope)
    {
        var refs = new List<TableReference>();
        switch (scope)
        {
            case QuerySpecification q: if (q.FromClause != null) refs.AddRange(q.FromClause.TableReferences); break;
            case UpdateSpecification u: refs.Add(u.Target); if (u.FromClause != null) refs.AddRange(u.FromClause.TableReferences); break;
            case DeleteSpecification d: refs.Add(d.Target); if (d.FromClause != null) refs.AddRange(d.FromClause.TableReferences); break;
        }
        var stack = new Stack<TableReference>(refs);
        while (stack.Count > 0)
            switch (stack.Pop())
            {
                case NamedTableReference n: yield return (n.Alias?.Value ?? n.SchemaObject.BaseIdentifier.Value, n.SchemaObject.BaseIdentifier.Value, null); break;
                case QueryDerivedTable d: yield return (d.Alias?.Value, null, d.QueryExpression); break;
                case JoinTableReference j: stack.Push(j.FirstTableReference); stack.Push(j.SecondTableReference); break;
                case JoinParenthesisTableReference p: stack.Push(p.Join); break;
            }
    }
}
