// Stand-in for Microsoft SQL Server: turns parsed T-SQL into SQLite SQL and works out the SQL Server type of each result column.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;

namespace SqlServerStandIn
{
    /// <summary>
    /// Turns parsed T-SQL statements into SQLite SQL text and works out the SQL Server type of each
    /// result column. Select, Insert, Update, Delete and CreateTable each build a Scope of Sources.
    /// E then resolves expressions against that scope, following Parent outward for subqueries.
    /// Bind collects variable values into Params under generated names, to be passed with the
    /// returned SQL.
    /// </summary>
    sealed class OutCol { public string Name; public SqlType Type; public bool Identity; }

    sealed class Source { public string SqlAlias, Alias, TableName; public List<OutCol> Cols; }

    sealed class Scope { public List<Source> Sources = new(); public Scope Parent; }

    sealed class Translator
    {
        readonly Session S; readonly Frame F; string db;
        public readonly Dictionary<string, object> Params = new();
        int n;

        public Translator(Session s, Frame f) { S = s; F = f; db = f.Db; }

        static string Q(string name) => "\"" + name.Replace("\"", "\"\"") + "\"";
        public static string Str(string s) => "'" + s.Replace("'", "''") + "'";
        string NewAlias() => "_t" + (++n);

        public static string LitSql(object v) => v switch
        {
            null => "NULL",
            string s => Str(s),
            long l => l.ToString(CultureInfo.InvariantCulture),
            int i => i.ToString(CultureInfo.InvariantCulture),
            decimal d => d.ToString(CultureInfo.InvariantCulture).Contains('.') ? d.ToString(CultureInfo.InvariantCulture) : d.ToString(CultureInfo.InvariantCulture) + ".0",
            double d => d.ToString("R", CultureInfo.InvariantCulture),
            byte[] b => "X'" + Convert.ToHexString(b) + "'",
            bool b => b ? "1" : "0",
            DateTime dt => Str(SqlType.DateText(dt)),
            _ => Str(Convert.ToString(v, CultureInfo.InvariantCulture))
        };

        string Bind(object storage)
        {
            string name = "@_b" + Params.Count;
            Params[name] = storage ?? DBNull.Value;
            return name;
        }

        // ---------------- names ----------------

        DbInfo Db(string name, NamedTable nt)
        {
            var d = S.Server.Catalog.Get(name ?? db);
            if (d == null) throw new SqlError(208, $"Invalid object name '{Written(nt)}'.");
            return d;
        }

        static string Written(NamedTable nt) => nt.Db != null ? $"{nt.Db}.{nt.Schema ?? ""}.{nt.Name}" : nt.Schema != null ? $"{nt.Schema}.{nt.Name}" : nt.Name;

        public TableInfo Table(NamedTable nt)
        {
            var d = Db(nt.Db, nt);
            lock (S.Server.Catalog.Lock)
            {
                if (d.Tables.TryGetValue(nt.Name, out var ti)) return ti;
            }
            throw new SqlError(208, $"Invalid object name '{Written(nt)}'.");
        }

        // ---------------- SELECT ----------------

        static bool Eq(string a, string b) => string.Equals(a, b, StringComparison.OrdinalIgnoreCase);

        public string Select(SelectStmt s, Scope parent, out List<OutCol> cols)
        {
            var sc = new Scope { Parent = parent };
            var sb = new StringBuilder("SELECT ");
            string from = s.From.Count > 0 ? string.Join(", ", s.From.Select(f => Src(f, sc))) : null;
            cols = new List<OutCol>();
            var items = new List<string>();
            int i = 0;
            foreach (var it in s.Items)
            {
                i++;
                if (it.E is StarExpr)
                {
                    foreach (var src in sc.Sources)
                        foreach (var c in src.Cols) { items.Add($"{Q(src.SqlAlias)}.{Q(c.Name)} AS {Q(c.Name)}"); cols.Add(new OutCol { Name = c.Name, Type = c.Type, Identity = c.Identity }); }
                    continue;
                }
                string sql = E(it.E, sc, out var t);
                string name = it.AssignVar != null ? "__a" + i : it.Alias ?? (it.E is ColRef cr ? cr.Name : "");
                var oc = new OutCol { Name = name, Type = t };
                if (it.E is ColRef cr2 && it.Alias == null) oc.Identity = FindCol(cr2, sc)?.Identity ?? false;
                items.Add(sql + " AS " + Q(name.Length > 0 ? name : "__c" + i));
                cols.Add(oc);
            }
            sb.Append(string.Join(", ", items));
            if (from != null) sb.Append(" FROM ").Append(from);
            if (s.Where != null) sb.Append(" WHERE ").Append(E(s.Where, sc, out _));
            if (s.OrderBy.Count > 0) sb.Append(" ORDER BY ").Append(string.Join(", ", s.OrderBy.Select(o => E(o, sc, out _))));
            if (s.Top != null) sb.Append(" LIMIT ").Append(E(s.Top, sc, out _));
            return sb.ToString();
        }

        string Src(TableSrc ts, Scope sc)
        {
            switch (ts)
            {
                case NamedTable nt:
                    {
                        string alias = NewAlias();
                        var sys = SystemTable(nt, out var sysCols);
                        if (sys != null)
                        {
                            sc.Sources.Add(new Source { SqlAlias = alias, Alias = nt.Alias, TableName = nt.Name, Cols = sysCols });
                            return "(" + sys + ") AS " + Q(alias);
                        }
                        var ti = Table(nt);
                        sc.Sources.Add(new Source { SqlAlias = alias, Alias = nt.Alias, TableName = ti.Name, Cols = ti.Cols.Select(c => new OutCol { Name = c.Name, Type = c.Type, Identity = c.Identity }).ToList() });
                        return Q(ti.Db) + "." + Q(ti.Name) + " AS " + Q(alias);
                    }
                case DerivedTable dt:
                    {
                        string sql = Select(dt.Sub, sc.Parent, out var cols);
                        string alias = NewAlias();
                        sc.Sources.Add(new Source { SqlAlias = alias, Alias = dt.Alias, TableName = dt.Alias, Cols = cols });
                        return "(" + sql + ") AS " + Q(alias);
                    }
                case JoinSrc j:
                    {
                        string l = Src(j.L, sc), r = Src(j.R, sc);
                        // A parenthesized join on the right (JOIN (a JOIN b ON x) ON y) keeps its parentheses.
                        if (j.R is JoinSrc) r = "(" + r + ")";
                        // Every join source is emitted as INNER JOIN, while SQL Server also runs
                        // LEFT, RIGHT and FULL OUTER joins.
                        return l + " INNER JOIN " + r + " ON " + E(j.On, sc, out _);
                    }
            }
            throw new InvalidOperationException();
        }

        /// <summary>sysdatabases (master..sysdatabases) from the catalog.</summary>
        string SystemTable(NamedTable nt, out List<OutCol> cols)
        {
            cols = null;
            if (!Eq(nt.Name, "sysdatabases")) return null;
            cols = new List<OutCol> { new() { Name = "name", Type = new SqlType(TypeKind.NVarChar, 128) }, new() { Name = "dbid", Type = SqlType.SmallInt }, new() { Name = "crdate", Type = SqlType.DateTime } };
            var rows = S.Server.Catalog.All().Select(d => "(" + string.Join(", ", new object[] { d.Name, (long)d.Id, System.IO.File.GetCreationTime(d.Path) }.Select(LitSql)) + ")");
            return "SELECT " + string.Join(", ", cols.Select((c, i) => "column" + (i + 1) + " AS " + Q(c.Name))) + " FROM (VALUES " + string.Join(", ", rows) + ")";
        }

        /// <summary>
        /// The object id here is computed from the upper-cased database and object names, unlike
        /// SQL Server, which assigns each object an id in its catalog.
        /// </summary>
        public static int ObjectId(string dbName, string name) => Math.Abs((dbName.ToUpperInvariant() + "." + name.ToUpperInvariant()).Aggregate(17, (h, c) => unchecked(h * 31 + c))) % 2000000000 + 1;

        // ---------------- columns ----------------

        OutCol FindCol(ColRef c, Scope sc) => Resolve(c, sc, false, out _)?.col;

        (Source src, OutCol col)? ResolveCore(ColRef c, Scope sc)
        {
            var qual = c.Parts.Take(c.Parts.Length - 1).Where(x => x.Length > 0).ToArray();
            for (var s = sc; s != null; s = s.Parent)
            {
                var hits = new List<(Source, OutCol)>();
                foreach (var src in s.Sources)
                {
                    if (qual.Length > 0 && !Eq(qual[^1], src.Alias ?? src.TableName)) continue;
                    if (qual.Length > 0 && src.Alias != null && qual.Length > 1) continue;
                    var col = src.Cols.FirstOrDefault(x => Eq(x.Name, c.Name));
                    if (col != null) hits.Add((src, col));
                }
                if (hits.Count > 1) throw new SqlError(209, $"Ambiguous column name '{c.Name}'.");
                if (hits.Count == 1) return hits[0];
            }
            return null;
        }

        (Source src, OutCol col)? Resolve(ColRef c, Scope sc, bool must, out string sql)
        {
            var r = ResolveCore(c, sc);
            sql = null;
            if (r == null)
            {
                if (!must) return null;
                if (c.Parts.Length > 1) throw new SqlError(4104, $"The multi-part identifier \"{string.Join(".", c.Parts)}\" could not be bound.");
                throw new SqlError(207, $"Invalid column name '{c.Name}'.");
            }
            sql = Q(r.Value.src.SqlAlias) + "." + Q(r.Value.col.Name);
            return r;
        }

        // ---------------- expressions ----------------

        public string E(Expr e, Scope sc, out SqlType t)
        {
            switch (e)
            {
                case Lit l: t = l.Type; return LitSql(l.Value);
                case VarRef v: return Var(v.Name, out t);
                case ColRef c: { var r = Resolve(c, sc, true, out var sql); t = r.Value.col.Type; return sql; }
                case StarExpr: throw new SqlError(102, "Incorrect syntax near '*'.", 15);
                case FuncCall f: return Func(f, sc, out t);
                case CastExpr ce: return Cast(ce, sc, out t);
                case UnaryExpr u:
                    {
                        string x = E(u.E, sc, out var ut);
                        if (u.Op == "NOT") { t = SqlType.Bit; return "(NOT " + x + ")"; }
                        t = ut; return "(" + u.Op + x + ")";
                    }
                case BinaryExpr b: return Binary(b, sc, out t);
                case IsNullExpr isn: t = SqlType.Bit; return "(" + E(isn.E, sc, out _) + (isn.Not ? " IS NOT NULL)" : " IS NULL)");
                case InExpr ie:
                    {
                        string x = E(ie.E, sc, out var xt);
                        string list = string.Join(", ", ie.List.Select(le => Coerce(le, xt, sc)));
                        t = SqlType.Bit;
                        return "(" + x + (xt.IsString ? " COLLATE TSQL" : "") + (ie.Not ? " NOT IN (" : " IN (") + list + "))";
                    }
                case SubqueryExpr sq:
                    {
                        string sql = Select(sq.Sub, sc, out var cols);
                        if (cols.Count != 1) throw new SqlError(116, "Only one expression can be specified in the select list when the subquery is not introduced with EXISTS.");
                        // Only the column count is checked, and SQLite takes the first row of a
                        // scalar subquery, whereas SQL Server raises error 512 when such a
                        // subquery returns more than one row.
                        t = cols[0].Type; return "(" + sql + ")";
                    }
            }
            throw new SqlError(102, "Unsupported expression.", 15);
        }

        /// <summary>An expression compared with a value of type <paramref name="to"/> (string literals become dates where a date is compared).</summary>
        string Coerce(Expr e, SqlType to, Scope sc)
        {
            string s = E(e, sc, out var t);
            return Adapt(s, t, to, e);
        }

        static string Adapt(string s, SqlType t, SqlType to, Expr e)
        {
            if (to.IsDate && t.IsString)
            {
                if (e is Lit l && l.Value is string str) return LitSql(SqlType.DateTime.ToStorage(str));
                return "tsql_dt(" + s + ")";
            }
            if (to.IsNumeric && t.IsString) return "CAST(" + s + (to.IsInteger ? " AS INTEGER)" : " AS REAL)");
            return s;
        }

        string Binary(BinaryExpr b, Scope sc, out SqlType t)
        {
            switch (b.Op)
            {
                case "AND": case "OR":
                    t = SqlType.Bit; return "(" + E(b.L, sc, out _) + " " + b.Op + " " + E(b.R, sc, out _) + ")";
                case "=": case "<>": case "<": case ">": case "<=": case ">=":
                    {
                        string l = E(b.L, sc, out var lt), r = E(b.R, sc, out var rt);
                        r = Adapt(r, rt, lt, b.R); l = Adapt(l, lt, rt, b.L);
                        t = SqlType.Bit;
                        bool str = lt.IsString && rt.IsString || (lt.IsString && rt.Kind == TypeKind.Null) || (rt.IsString && lt.Kind == TypeKind.Null);
                        return "(" + l + " " + b.Op + " " + r + (str ? " COLLATE TSQL)" : ")");
                    }
            }
            {
                string l = E(b.L, sc, out var lt), r = E(b.R, sc, out var rt);
                // Each string operand of + is cast to INTEGER or REAL, so + on two strings adds
                // numbers here, while SQL Server concatenates them.
                if (lt.IsString) l = "CAST(" + l + (rt.IsInteger ? " AS INTEGER)" : " AS REAL)");
                if (rt.IsString) r = "CAST(" + r + (lt.IsInteger ? " AS INTEGER)" : " AS REAL)");
                t = Arith(b.Op, lt, rt);
                return "(" + l + " " + b.Op + " " + r + ")";
            }
        }

        /// <summary>SQL Server's result type of arithmetic.</summary>
        static SqlType Arith(string op, SqlType a, SqlType b)
        {
            if (a.Kind == TypeKind.Null) return b.Kind == TypeKind.Null ? SqlType.Int : b;
            if (b.Kind == TypeKind.Null) return a;
            var hi = a.Precedence >= b.Precedence ? a : b;
            if (hi.Kind != TypeKind.Decimal) return hi.Kind == TypeKind.Bit ? SqlType.Int : hi;
            var (p1, s1) = a.DecimalShape; var (p2, s2) = b.DecimalShape;
            int p, s;
            switch (op)
            {
                case "*": p = p1 + p2 + 1; s = s1 + s2; break;
                case "/": s = Math.Max(6, s1 + p2 + 1); p = p1 - s1 + s2 + s; break;
                case "%": s = Math.Max(s1, s2); p = Math.Min(p1 - s1, p2 - s2) + s; break;
                default: s = Math.Max(s1, s2); p = Math.Max(p1 - s1, p2 - s2) + s + 1; break;
            }
            if (p > 38) { int intd = p - s; s = Math.Max(Math.Min(s, 6), 38 - intd); if (s < 0) s = 0; p = 38; }
            return SqlType.Dec(p, s);
        }

        string Var(string name, out SqlType t)
        {
            // Only @@ROWCOUNT and @@SPID are built in, and any other @@ name is looked up as a
            // declared variable, unlike SQL Server, which defines further such functions.
            switch (name.ToUpperInvariant())
            {
                case "@@ROWCOUNT": t = SqlType.Int; return S.RowCount.ToString(CultureInfo.InvariantCulture);
                case "@@SPID": t = SqlType.SmallInt; return S.Spid.ToString(CultureInfo.InvariantCulture);
            }
            if (!F.Vars.TryGetValue(name, out var v)) throw new SqlError(137, $"Must declare the scalar variable \"{name}\".", 15);
            t = v.Type;
            return Bind(v.Type.ToStorage(v.Value));
        }

        string Args(FuncCall f, Scope sc, out List<SqlType> types)
        {
            var ts = new List<SqlType>();
            string s = string.Join(", ", f.Args.Select(a => { string x = E(a, sc, out var at); ts.Add(at); return x; }));
            types = ts; return s;
        }

        void Arity(FuncCall f, int min, int max)
        {
            if (f.Args.Count < min || f.Args.Count > max)
                throw new SqlError(174, $"The {f.Name.ToLowerInvariant()} function requires {min} argument(s).");
        }

        static SqlType VarcharOf(SqlType t) => new SqlType(t.IsUnicode ? TypeKind.NVarChar : TypeKind.VarChar, t.IsString ? t.Length : 30);

        string Func(FuncCall f, Scope sc, out SqlType t)
        {
            List<SqlType> at;
            string a;
            // Only these seven functions are recognised, so other SQL Server built-ins raise error
            // 195 here.
            switch (f.Name)
            {
                case "COUNT":
                    t = SqlType.Int;
                    return "count(" + (f.Star ? "*" : Args(f, sc, out _)) + ")";
                case "MAX":
                    Arity(f, 1, 1); a = Args(f, sc, out at); t = at[0]; return "max(" + a + ")";
                case "ISNULL":
                    Arity(f, 2, 2); a = Args(f, sc, out at);
                    t = at[0].Kind == TypeKind.Null ? at[1] : at[0];
                    return "ifnull(" + E(f.Args[0], sc, out _) + ", " + Adapt(E(f.Args[1], sc, out _), at[1], t, f.Args[1]) + ")";
                case "LTRIM": case "RTRIM":
                    Arity(f, 1, 1); a = Args(f, sc, out at); t = VarcharOf(at[0]); return f.Name.ToLowerInvariant() + "(" + a + ")";
                case "OBJECT_ID":
                    {
                        Arity(f, 1, 2);
                        // The name must be a string literal, and a second argument is accepted but
                        // ignored. SQL Server takes any character expression and uses the second
                        // argument to filter by object type.
                        if (!(f.Args[0] is Lit l && l.Value is string on)) throw new SqlError(102, "OBJECT_ID takes a name here.", 15);
                        t = SqlType.Int;
                        var nt = new Parser(on).TableName();
                        var d = S.Server.Catalog.Get(nt.Db ?? db);
                        if (d == null) return "NULL";
                        lock (S.Server.Catalog.Lock)
                            return d.Tables.ContainsKey(nt.Name) || d.Procs.ContainsKey(nt.Name) ? ObjectId(d.Name, nt.Name).ToString(CultureInfo.InvariantCulture) : "NULL";
                    }
                // Any argument is ignored and the current database name is returned, whereas SQL
                // Server's DB_NAME(id) names the database with that id.
                case "DB_NAME": t = new SqlType(TypeKind.NVarChar, 128); return Str(db);
            }
            throw new SqlError(195, $"'{f.Name}' is not a recognized built-in function name.", 15);
        }

        string Cast(CastExpr c, Scope sc, out SqlType t)
        {
            string x = E(c.E, sc, out var xt);
            t = c.Type;
            if (t.IsString)
            {
                string s;
                if (xt.IsDate) s = "tsql_str(" + x + ", " + (c.Style != null ? "CAST(" + E(c.Style, sc, out _) + " AS TEXT)" : "NULL") + ")";
                else if (xt.Kind == TypeKind.Decimal && xt.Scale > 0) s = "printf('%." + xt.Scale + "f', " + x + ")";
                else if (xt.Kind == TypeKind.Money) s = "printf('%.2f', " + x + ")";
                else s = "CAST(" + x + " AS TEXT)";
                return t.Length > 0 ? "substr(" + s + ", 1, " + t.Length + ")" : s;
            }
            // A string that is neither 'TRUE' nor numeric gives 0 here, since SQLite casts it to
            // 0.0, whereas SQL Server raises a conversion error.
            if (t.Kind == TypeKind.Bit) return "(CASE WHEN " + x + " IS NULL THEN NULL WHEN " + (xt.IsString ? "upper(trim(" + x + ")) = 'TRUE' OR " : "") + "CAST(" + x + " AS REAL) <> 0 THEN 1 ELSE 0 END)";
            if (t.IsInteger) return "CAST(" + (xt.IsString ? "CAST(" + x + " AS REAL)" : x) + " AS INTEGER)";
            // The result is a rounded SQLite REAL with no precision check, while SQL Server keeps
            // an exact decimal and raises an arithmetic overflow when the digits do not fit.
            if (t.Kind == TypeKind.Decimal) return "round(CAST(" + x + " AS REAL), " + t.Scale + ")";
            if (t.Kind == TypeKind.Money || t.Kind == TypeKind.SmallMoney) return "round(CAST(" + x + " AS REAL), 4)";
            if (t.Kind == TypeKind.Float || t.Kind == TypeKind.Real) return "CAST(" + x + " AS REAL)";
            if (t.IsDate) return xt.IsDate ? x : "tsql_dt(" + x + ")";
            if (t.IsBinary) return "CAST(" + x + " AS BLOB)";
            return x;
        }

        // ---------------- INSERT / UPDATE / DELETE ----------------

        string ToColumn(Expr e, ColumnInfo col, Scope sc)
        {
            string s = E(e, sc, out var t);
            if (col.Type.IsDate && !t.IsDate && t.Kind != TypeKind.Null) return e is Lit l && l.Value is string str ? LitSql(SqlType.DateTime.ToStorage(str)) : "tsql_dt(" + s + ")";
            if (col.Type.IsInteger && t.Kind == TypeKind.Decimal) return "CAST(" + s + " AS INTEGER)";
            if (col.Type.IsString && !t.IsString && t.Kind != TypeKind.Null) return "CAST(" + s + " AS TEXT)";
            if (col.Type.Kind == TypeKind.Decimal || col.Type.Kind == TypeKind.Money || col.Type.Kind == TypeKind.SmallMoney)
                return "round(" + s + ", " + (col.Type.Kind == TypeKind.Decimal ? col.Type.Scale : 4) + ")";   // stored as SQLite REAL: keep the declared scale
            return s;
        }

        public string Insert(InsertStmt s)
        {
            var ti = Table(s.Target);
            List<ColumnInfo> cols;
            if (s.Cols != null)
            {
                cols = s.Cols.Select(c => ti.Col(c) ?? throw new SqlError(207, $"Invalid column name '{c}'.")).ToList();
                var idc = cols.FirstOrDefault(c => c.Identity);
                // Naming an identity column always raises 544 here, whereas SQL Server accepts it
                // when IDENTITY_INSERT is ON for the table.
                if (idc != null) throw new SqlError(544, $"Cannot insert explicit value for identity column in table '{ti.Name}' when IDENTITY_INSERT is set to OFF.");
            }
            else cols = ti.Cols.Where(c => !c.Identity).ToList();
            string head = "INSERT INTO " + Q(ti.Db) + "." + Q(ti.Name) + " (" + string.Join(", ", cols.Select(c => Q(c.Name))) + ") ";
            var sc = new Scope();
            var rows = new List<string>();
            foreach (var row in s.Rows)
            {
                if (row.Count != cols.Count)
                    throw new SqlError(row.Count > cols.Count ? 110 : 109, row.Count > cols.Count
                        ? "There are fewer columns in the INSERT statement than values specified in the VALUES clause. The number of values in the VALUES clause must match the number of columns specified in the INSERT statement."
                        : "There are more columns in the INSERT statement than values specified in the VALUES clause. The number of values in the VALUES clause must match the number of columns specified in the INSERT statement.");
                rows.Add("(" + string.Join(", ", row.Select((e, i) => ToColumn(e, cols[i], sc))) + ")");
            }
            return head + "VALUES " + string.Join(", ", rows);
        }

        /// <summary>Finds the UPDATE target among the FROM sources and takes it out.</summary>
        List<TableSrc> SplitTarget(NamedTable target, List<TableSrc> from, out NamedTable found)
        {
            NamedTable hit = null;
            bool Matches(TableSrc ts) => ts is NamedTable nt && target.Schema == null && target.Db == null
                ? Eq(nt.Alias ?? nt.Name, target.Name) || (nt.Alias == null && Eq(nt.Name, target.Name))
                : ts is NamedTable nt2 && Eq(nt2.Name, target.Name) && nt2.Alias == null;
            var rest = new List<TableSrc>();
            foreach (var ts in from)
            {
                if (hit == null && Matches(ts)) { hit = (NamedTable)ts; continue; }
                rest.Add(ts);
            }
            found = hit;
            return rest;
        }

        public string Update(UpdateStmt u)
        {
            NamedTable target = u.Target; List<TableSrc> rest = new();
            if (u.From.Count > 0)
            {
                rest = SplitTarget(u.Target, u.From, out var found);
                if (found == null) { rest = u.From; target = u.Target; }
                else target = found;
            }
            var ti = Table(target);
            var sc = new Scope();
            string alias = NewAlias();
            sc.Sources.Add(new Source { SqlAlias = alias, Alias = target.Alias, TableName = ti.Name, Cols = ti.Cols.Select(c => new OutCol { Name = c.Name, Type = c.Type }).ToList() });
            string from = rest.Count > 0 ? string.Join(", ", rest.Select(r => Src(r, sc))) : null;
            var sets = new List<string>();
            foreach (var st in u.Sets)
            {
                var col = ti.Col(st.Col.Name) ?? throw new SqlError(207, $"Invalid column name '{st.Col.Name}'.");
                if (col.Identity) throw new SqlError(8102, $"Cannot update identity column '{col.Name}'.");
                sets.Add(Q(col.Name) + " = " + ToColumn(st.E, col, sc));
            }
            var sb = new StringBuilder("UPDATE " + Q(ti.Db) + "." + Q(ti.Name) + " AS " + Q(alias) + " SET " + string.Join(", ", sets));
            if (from != null) sb.Append(" FROM ").Append(from);
            if (u.Where != null) sb.Append(" WHERE ").Append(E(u.Where, sc, out _));
            return sb.ToString();
        }

        public string Delete(DeleteStmt d)
        {
            var ti = Table(d.Target);
            var sc = new Scope(); string alias = NewAlias();
            sc.Sources.Add(new Source { SqlAlias = alias, TableName = ti.Name, Cols = ti.Cols.Select(c => new OutCol { Name = c.Name, Type = c.Type }).ToList() });
            return "DELETE FROM " + Q(ti.Db) + "." + Q(ti.Name) + " AS " + Q(alias) + (d.Where != null ? " WHERE " + E(d.Where, sc, out _) : "");
        }

        // ---------------- DDL ----------------

        public string CreateTable(CreateTableStmt ct, DbInfo d)
        {
            var parts = new List<string>();
            var ident = ct.Cols.FirstOrDefault(c => c.Identity);
            var pk = ct.PrimaryKey ?? new List<string>();
            foreach (var c in ct.Cols)
            {
                // The identity column becomes SQLite's INTEGER PRIMARY KEY, and a declared key is
                // demoted to UNIQUE below. In SQL Server an identity column is neither unique nor
                // a key by itself.
                if (c.Identity) { parts.Add(Q(c.Name) + " INTEGER PRIMARY KEY AUTOINCREMENT"); continue; }
                var sb = new StringBuilder(Q(c.Name) + " " + c.Type.SqliteDecl);
                if (c.Type.IsString) sb.Append(" COLLATE TSQL");
                bool nullable = c.Nullable && !pk.Contains(c.Name, StringComparer.OrdinalIgnoreCase);
                if (!nullable) sb.Append(" NOT NULL");
                if (c.Default != null)
                {
                    string def = c.Default is Lit l ? (c.Type.IsDate && l.Value is string sv ? LitSql(SqlType.DateTime.ToStorage(sv)) : LitSql(l.Value))
                        : "(" + E(c.Default, new Scope(), out _) + ")";
                    sb.Append(" DEFAULT ").Append(def);
                }
                parts.Add(sb.ToString());
            }
            if (pk.Count > 0) parts.Add((ident != null ? "UNIQUE (" : "PRIMARY KEY (") + string.Join(", ", pk.Select(Q)) + ")");
            return "CREATE TABLE " + Q(d.Name) + "." + Q(ct.Name.Name) + " (" + string.Join(", ", parts) + ")";
        }
    }
}
